' Adds a status icon, and optionally an item count, to each tab of the host's contact, company,
' group and opportunity detail views. On load it subscribes to host events and fills an image list
' from embedded bitmaps. After logon it builds the preferences object, adds a menu command that
' opens the settings dialog, and settles a licence mode that gates all later indicator work. The
' first time a detail view loads, that view's settings table is read from XML, or seeded from the
' live tabs and saved, and then the matching record-changed handler runs. Each record-changed
' handler walks the tab pages with painting switched off, strips old count suffixes, counts
' related items for enabled tabs, and picks ON or OFF images through the shared row-lookup
' helpers.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports Gallanex.Common.Utilities.Images
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' One instance serves the whole session. The host calls OnLoad through the plugin interface, and
''' every handler after that works on the fields below. The settings tables, licence mode and image
''' list therefore persist across record changes and view switches; nothing in this class resets
''' them at logoff.
''' </summary>
Public Class TabIndicators
    Implements Act.UI.IPlugin

#Region "Global Variables"

    ''' <summary>
    ''' Set in OnLoad and never cleared. Every handler dereferences it, so no handler may run before
    ''' OnLoad has stored the host.
    ''' </summary>
    Friend HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' Framework of the host, taken from the application in OnLoad. It supplies the logon state,
    ''' the database name, the workgroup path and every record query that produces the tab counts.
    ''' </summary>
    Friend HostFramework As Act.Framework.ActFramework

    ''' <summary>
    ''' Win32 call used only to send WM_SETREDRAW to the tab control's handle. Each refresh pass
    ''' switches painting off before it changes titles and images and switches it on again
    ''' afterwards, so the tab strip is not repainted after every single change.
    ''' </summary>
    Declare Function SendMessage Lib "user32.dll" Alias "SendMessage" (ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Boolean, ByVal lParam As Integer) As Integer
    ''' <summary>
    ''' Standard Win32 message number for WM_SETREDRAW. A wParam of False suspends painting of the
    ''' target window and True resumes it.
    ''' </summary>
    Const WM_SETREDRAW As Integer = &HB

    ''' <summary>
    ''' Command URN of the menu entry. It serves both as the registered command name and as the
    ''' control key, and its parent menu is found by cutting it at the last slash.
    ''' </summary>
    Public Const Gallanex_URN_ViewName As String = "act-ui://com.act/application/menu/tools/GallanexFTabIndicators"

    ''' <summary>
    ''' Session kind detected in AfterLogon from the SessionName environment variable. In the
    ''' full-product branch, any value other than Standard switches to per-user roaming data and
    ''' applies the per-database user list.
    ''' </summary>
    Dim SessionType As GallanexEnumorators.SessionType = 0

    ''' <summary>
    ''' Created in AfterLogon and read by ViewLoaded for the local and shared preference folders.
    ''' ViewLoaded clears its SharedPreferences flag whenever a shared settings file is missing, and
    ''' that cleared flag then also applies to every view type loaded later.
    ''' </summary>
    Friend Preferences As Gallanex.Common.Classes.Preferences_Custom
    ''' <summary>
    ''' Shared assembly details: the name used for the preferences folder, plus the file version,
    ''' plugin file name and beta and network flags passed to the registration objects. The settings
    ''' dialog receives the same instance.
    ''' </summary>
    Friend Shared AssemblyInfo As New AssemblyInfoEx
    ''' <summary>
    ''' Menu icon cache. It is built at the first logon only and reused by every later AddMenuItem
    ''' call.
    ''' </summary>
    Private MenuIcon As Icon

    ''' <summary>
    ''' Licence result. AfterLogon writes it, the settings dialog receives it, and every
    ''' record-changed handler reads it. Those handlers return at once only for Disabled and
    ''' MenuMissing. It starts at -2 and keeps that value if AfterLogon leaves before assigning a
    ''' result.
    ''' </summary>
    Dim ProductMode As GallanexEnumorators.ProductMode = -2
    ''' <summary>
    ''' Images for all indicator styles, keyed by their resource file names. Fuchsia is declared
    ''' transparent, which matches the magenta that GetEmbeddedBitmapTransparent clears. ImageKey
    ''' lookups in an image list ignore case, so the yellow images stored under .BMP keys still
    ''' match the .bmp keys built by GetIndicatorImageKey.
    ''' </summary>
    Dim ImageList1 As New ImageList With {.TransparentColor = Color.Fuchsia}

    'Add Tab Indicators data tables
    Dim dtTabsTableContacts As DataTable
    ''' <summary>
    ''' Settings tables, one per detail view. The contact table is declared just above. Each table
    ''' stays Nothing until its view first loads. Rows are keyed by TabName, and the helpers read
    ''' Status, Options, IndicatorStyle, IndicatorTotals and QryFilenames from them. The tables are
    ''' handed to the settings dialog as object references, so any change the dialog makes to them
    ''' is seen by the next refresh.
    ''' </summary>
    Dim dtTabsTableCompanies As DataTable
    ''' <summary>
    ''' Group view settings, filled lazily in ViewLoaded from TabSettingsGroups.xml. The group
    ''' handler returns without work while this is Nothing.
    ''' </summary>
    Dim dtTabsTableGroups As DataTable
    ''' <summary>
    ''' Opportunity view settings, filled lazily from TabSettingsOpportunity.xml. The opportunity
    ''' handler returns without work while this is Nothing.
    ''' </summary>
    Dim dtTabsTableOpportunities As DataTable

#End Region

#Region "Load / Unload plugin"

    ''' <summary>
    ''' Stores the host references, subscribes to logon, logoff, record-change, view and layout
    ''' events, and then loads the twelve indicator images. The handlers are added here and removed
    ''' nowhere, so a second OnLoad call on the same instance would make each event run its handler
    ''' twice.
    ''' </summary>
    Friend Sub OnLoad(ByVal App As Act.UI.ActApplication)

        Me.HostApplication = App
        Me.HostFramework = App.ActFramework

        'Add Handler to ActApplication events 
        AddHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
        ' Logoff handling only removes the menu command. The settings tables and licence mode stay
        ' in memory for the next logon.
        AddHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff

        ' Record-changed events drive the refresh of the matching view's tabs. Each handler checks
        ' the licence mode and finds the tab control on its own, so the order of subscription does
        ' not matter.
        AddHandler HostApplication.CurrentContactChanged, AddressOf HostApplication_CurrentContactChanged
        AddHandler HostApplication.CurrentCompanyChanged, AddressOf HostApplication_CurrentCompanyChanged

        AddHandler HostApplication.CurrentGroupChanged, AddressOf HostApplication_CurrentGroupChanged
        AddHandler HostApplication.CurrentOpportunityChanged, AddressOf HostApplication_CurrentOpportunityChanged

        ' ViewLoaded is the only place that creates the settings tables. It must therefore fire
        ' for a view before that view's company, group or opportunity handler shows any
        ' indicators.
        AddHandler HostApplication.ViewLoaded, New Act.UI.ViewEventHandler(AddressOf HostApplication_ViewLoaded)

        ' Of the four layout events, only LayoutLoaded does any work. It reapplies contact or
        ' company indicators after a layout file is loaded.
        AddHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
        AddHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
        AddHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
        AddHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading

        Try
            ' Keys are the resource file names. GetIndicatorImageKey builds the same names from
            ' the style and the count, so renaming an image here means renaming it there too.
            ImageList1.Images.Add("GreenCircle_ON.bmp", GetEmbeddedBitmapTransparent("GreenCircle_ON.bmp"))
            ImageList1.Images.Add("GreenCircle_OFF.bmp", GetEmbeddedBitmapTransparent("GreenCircle_OFF.bmp"))
            ImageList1.Images.Add("YellowCircle_ON.BMP", GetEmbeddedBitmapTransparent("YellowCircle_ON.BMP"))
            ImageList1.Images.Add("YellowCircle_OFF.BMP", GetEmbeddedBitmapTransparent("YellowCircle_OFF.BMP"))
            ImageList1.Images.Add("RedCircle_ON.bmp", GetEmbeddedBitmapTransparent("RedCircle_ON.bmp"))
            ImageList1.Images.Add("RedCircle_OFF.bmp", GetEmbeddedBitmapTransparent("RedCircle_OFF.bmp"))
            ImageList1.Images.Add("CheckBox_ON.bmp", GetEmbeddedBitmapTransparent("CheckBox_ON.bmp"))
            ImageList1.Images.Add("CheckBox_OFF.bmp", GetEmbeddedBitmapTransparent("CheckBox_OFF.bmp"))
            ImageList1.Images.Add("CheckBox_BLUE_ON.bmp", GetEmbeddedBitmapTransparent("CheckBox_BLUE_ON.bmp"))
            ImageList1.Images.Add("CheckBox_BLUE_OFF.bmp", GetEmbeddedBitmapTransparent("CheckBox_BLUE_OFF.bmp"))
            ImageList1.Images.Add("PlusSign_ON.bmp", GetEmbeddedBitmapTransparent("PlusSign_ON.bmp"))
            ImageList1.Images.Add("PlusSign_OFF.bmp", GetEmbeddedBitmapTransparent("PlusSign_OFF.bmp"))
        Catch ex As Exception
            ' If an Add call throws, for example because the bitmap helper returned Nothing for a
            ' missing resource, the remaining images are not added. Styles whose images come later
            ' then show no icon. The error is shown to the user, but OnLoad still completes.
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Explicit interface entry point. It forwards to the Friend OnLoad so code elsewhere in the
    ''' assembly can run the same setup.
    ''' </summary>
    Private Sub IPlugin_OnLoad(ByVal App As Act.UI.ActApplication) Implements Act.UI.IPlugin.OnLoad
        OnLoad(App)
    End Sub

    Public Sub OnUnLoad() Implements Act.UI.IPlugin.OnUnLoad

    End Sub

#End Region

#Region "HostApplication events for loading and checking assembly against the limited apps list"

    ''' <summary>
    ''' Runs after every logon. It builds preferences for the current workgroup, re-adds the menu
    ''' command and detects the session type. It then settles ProductMode: first against the full
    ''' product when that product's plugin DLL is present, and then, if that did not give Enabled,
    ''' against this custom product. Errors outside the inner handlers are shown in a message box,
    ''' and the steps still to come are skipped.
    ''' </summary>
    Private Sub HostApplicationAfterLogon(ByVal Sender As Object, ByVal e As EventArgs)
        Dim strWorkGroup As String = String.Empty
        Dim ProductName As String
        Dim ProductSKU As String
        Dim ProductAssemblyName As String
        Dim ProductDescription As String
        Dim ProductWebAboutPage As String


        Try
            'get the workgroup path and database name
            Dim DBName As String = String.Empty
            ' Both values stay empty unless the framework reports a logon, in which case the
            ' preferences get the workgroup path.
            strWorkGroup = String.Empty

            If HostFramework.IsLoggedOn = True Then
                ' Workgroup path of the logged-on database. It is passed to the preferences object
                ' here and later used to find the Queries folder for query-based tabs.
                strWorkGroup = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                DBName = HostFramework.CurrentDatabase
            End If

            ' Local preferences live in a per-assembly folder under the user's Documents folder,
            ' and the workgroup path is passed alongside. This runs at every logon, so a new
            ' database gets a fresh preferences object.
            Preferences = New Common.Classes.Preferences_Custom(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Computing\" & Gallanex.Custom.TabIndicators.TabIndicators.AssemblyInfo.AsmName & "\", strWorkGroup)


            'Add the menu item for Tab Indicators
            If MenuIcon Is Nothing Then
                ' GetHicon creates an icon handle separate from the bitmap, so disposing the
                ' bitmap at End Using leaves the icon usable. The icon is built once and kept in
                ' MenuIcon.
                Using bmpMenu As Bitmap = GetEmbeddedBitmapTransparent("GreenCircle_ON.bmp")
                    MenuIcon = Drawing.Icon.FromHandle(bmpMenu.GetHicon)
                End Using
            End If
            ' AddMenuItem first removes any existing entry under this URN, so logging on again
            ' does not add a second menu item. Position 0 appends the item at the end, and True
            ' asks for a separator.
            AddMenuItem(Gallanex_URN_ViewName, "Tab Indicators by Gallanex...", AddressOf OpenAbout, HostApplication, 0, True, MenuIcon)

            ' Start with this custom product's identity. The full-product branch below overwrites
            ' it, and the custom branch restores it before its own check.
            ProductSKU = GallanexEnumorators.GetProductSKU(GallanexEnumorators.PluginMode.Custom)
            ProductName = GallanexEnumorators.GetProductName(GallanexEnumorators.PluginMode.Custom)
            ProductAssemblyName = GallanexEnumorators.GetProductRegistrationFile(GallanexEnumorators.PluginMode.Custom)
            ProductDescription = GallanexEnumorators.GetProductDescription(GallanexEnumorators.PluginMode.Custom)
            ProductWebAboutPage = GallanexEnumorators.GetProductWebAboutPage(GallanexEnumorators.PluginMode.Custom)

            ' Both stay empty unless a later step fills them. An empty DataPath reaches the full
            ' registration only when the session-type and path steps both failed.
            Dim DataPath As String = String.Empty
            Dim RegTrialMarkerNameAndPath As String = String.Empty

            'Get the session type
            Try
                If Not Environment.GetEnvironmentVariable("SessionName") Is Nothing Then
                    ' The first three letters of SessionName, upper-cased, pick the session kind.
                    ' For example, "RDP-Tcp#3" gives "RDP" and "Console" gives "CON". Any other
                    ' prefix counts as Standard. A value shorter than three characters makes
                    ' Substring throw, which lands in the outer Catch below.
                    Select Case Environment.GetEnvironmentVariable("SessionName").ToUpper.Substring(0, 3)
                        Case "ICA"
                            'Citrix Session
                            SessionType = GallanexEnumorators.SessionType.Citrix
                        Case "RDP"
                            'Terminal Services Session
                            Try
                                ' A Remote Desktop session on a server OS counts as
                                ' TerminalServices and uses per-user roaming data. On a desktop OS
                                ' it counts as Standard and uses machine-wide application data. If
                                ' the OS check itself throws, TerminalServices is assumed and
                                ' DataPath stays empty.
                                If OSInfo.GetIsOSServer = True Then
                                    SessionType = GallanexEnumorators.SessionType.TerminalServices
                                    DataPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\\Gallanex Impact V5\Gallanex.UI.Impact.v5\"
                                Else
                                    SessionType = GallanexEnumorators.SessionType.Standard
                                    DataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\\Gallanex Impact V5\Gallanex.UI.Impact.v5\"
                                End If
                            Catch ex As Exception
                                SessionType = GallanexEnumorators.SessionType.TerminalServices
                            End Try

                        Case "CON"
                            'Normal Session
                            SessionType = GallanexEnumorators.SessionType.Standard
                        Case Else
                            'non standard session
                            SessionType = GallanexEnumorators.SessionType.Standard
                    End Select
                Else
                    'could not find enviromental variable, therefore standard session
                    SessionType = GallanexEnumorators.SessionType.Standard
                End If
            Catch ex As Exception
                ' If reading the variable fails for any reason, the session type is decided from
                ' the OS kind alone and the error is logged.
                If OSInfo.GetIsOSServer = True Then
                    SessionType = GallanexEnumorators.SessionType.TerminalServices
                Else
                    SessionType = GallanexEnumorators.SessionType.Standard
                End If
                LogError.Write(ex, "GetEnvironmentVariable:SessionName")
            End Try

            'BEGIN: Check special licence file
            If File.Exists(Application.StartupPath & "\Plugins\Gallanex.UI.Impact.v5.dll") Then
                ' The full product's plugin DLL is in the host's Plugins folder, so this plugin is
                ' licensed as part of that product first. Its SKU, name, registration file,
                ' description and about page replace the custom ones.
                ProductSKU = GallanexEnumorators.GetProductSKU(GallanexEnumorators.PluginMode.Full)
                ProductName = GallanexEnumorators.GetProductName(GallanexEnumorators.PluginMode.Full)
                ProductAssemblyName = GallanexEnumorators.GetProductRegistrationFile(GallanexEnumorators.PluginMode.Full)
                ProductDescription = GallanexEnumorators.GetProductDescription(GallanexEnumorators.PluginMode.Full)
                ProductWebAboutPage = GallanexEnumorators.GetProductWebAboutPage(GallanexEnumorators.PluginMode.Full)

                Try
                    ' Registration supplies the full product's data path, and the trial marker
                    ' goes under per-user local application data. In non-Standard sessions the
                    ' data path is then replaced by the per-user roaming folder.
                    DataPath = Registration.GetRegistrationDataPath("Gallanex.UI.Impact.v5")
                    RegTrialMarkerNameAndPath = GetRegTrialMarkerNameAndPath()
                    If Not SessionType = GallanexEnumorators.SessionType.Standard Then
                        DataPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\\Gallanex Impact V5\Gallanex.UI.Impact.v5\"

                        Try
                            'need to see if calendar users should work with Tab Indicators 
                            Dim ServerUsers As New Gallanex.Common.GridEx.Rules
                            'If ServerUsers is deserialised, try to find current user,
                            'if current use is in list, but not enabled do not load, however,
                            'if list is cleared, is corruptedm then load for all users

                            Dim strFileName As String = Application.StartupPath & "\\Plugins\Gallanex Computing\Gallanex.Common.ServerConfig\" & ProductSKU & "." & HostFramework.CurrentDatabase & ".Users"
                            ' The user list file is named from the SKU and the current database,
                            ' so each database keeps its own list. When no such file exists, every
                            ' user passes this step and loading continues.
                            If System.IO.File.Exists(strFileName) Then
                                ServerUsers = Activities.LoadCalendarAvailUsersFromXML(HostFramework, strFileName)
                                Dim found As Boolean = False
                                For Each dr As DataRow In ServerUsers.Tables(0).Rows
                                    ' A user passes only if some row's Key equals the ID of the
                                    ' user's own contact record as a string and that row's
                                    ' isEnabled is True. For example, a row for that ID with
                                    ' isEnabled False leaves found False.
                                    If dr("Key") = HostFramework.Contacts.GetMyRecord.ID.ToString And dr("isEnabled") = True Then
                                        found = True
                                        Exit For
                                    End If
                                Next
                                ' Leaving here ends AfterLogon before either licence check runs.
                                ' ProductMode keeps its earlier value, which on the first logon is
                                ' the starting -2.
                                If found = False Then Exit Sub 'user is not enabled, therefore, do not load Tab Indicators
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "")
                            ' A failure while loading or scanning the user list also ends
                            ' AfterLogon at once, with the same effect on ProductMode.
                            Exit Sub
                        End Try

                    End If
                Catch ex As Exception
                    ' Failures before the user-list step, such as in the data path lookup, are
                    ' logged, and the registration step below still runs.
                    LogError.Write(ex, "AfterLogon:GetEnvironmentVariable")
                End Try

                ' The full-product registration is built in Full mode, with the full product's
                ' assembly name and with beta and network flags taken from the assembly info. It
                ' is consulted only if the licence file check below does not already give Enabled.
                Dim Reg As Registration
                Try
                    Dim strLicensePath As String
                    Dim ProductCode As String
                    'Get the licence key SKU

                    'Checks are done as follows:
                    '1st check: if User maximum revoked
                    '2nd: is the licenceType, if NONE go on to 3rd step, if ESL SERVER, keep going, if ESL DESKTOP check lminsserver table
                    '3rd: is APPS.xlr file present (if so, all users have access)
                    '4th: User added to allowed users
                    '5th: If ESL DESKTOP is registered on user mode
                    '6th: Check if user has been registered for trial on user.lmins

                    'Server Checking
                    Reg = New Registration(HostFramework.Contacts.GetMyRecord,
                                           GetEmbeddedBitmap("Gallanex.UI.Impact.bmp"),
                                           GallanexEnumorators.PluginMode.Full,
                                           ProductSKU,
                                           Gallanex.Custom.TabIndicators.TabIndicators.AssemblyInfo.FileVersion,
                                           ProductName,
                                           "Gallanex.UI.Impact.v5",
                                           ProductAssemblyName,
                                           ProductDescription,
                                           ProductWebAboutPage,
                                           Gallanex.Custom.TabIndicators.TabIndicators.AssemblyInfo.BetaRelease,
                                           Gallanex.Custom.TabIndicators.TabIndicators.AssemblyInfo.NetworkVersion,
                                           DataPath,
                                           RegTrialMarkerNameAndPath)
                    ' A .licx file named after the SKU in the plugins vendor folder is optional.
                    ' When it exists, its decrypted text is compared with a fixed product code.
                    strLicensePath = Application.StartupPath & "\\Plugins\Gallanex Computing\" & ProductSKU & ".licx"
                    If System.IO.File.Exists(strLicensePath) = True Then
                        ProductCode = Gallanex.Common.Utilities.Security.Decrypt(Computer.GetTextFromFile(strLicensePath))
                        ' A match sets Enabled directly. No match, or no file, leaves ProductMode
                        ' as it was for the registration check.
                        If ProductCode = "LICENSE_CODE_PLACEHOLDER" Then ProductMode = GallanexEnumorators.ProductMode.Enabled
                    Else
                        'do nothing.... check off
                    End If

                    'Need to store result of mode and only check once
                    If ProductMode <> GallanexEnumorators.ProductMode.Enabled Then
                        ' Only a result other than Enabled asks the registration object, which
                        ' returns the mode without showing a splash screen.
                        ProductMode = Reg.GetRegistrationModeNoSplashScreen(HostApplication)
                    End If

                    'change default mode to trial if no mode was set
                    If ProductMode = GallanexEnumorators.ProductMode.MenuMissing Then
                        ' A MenuMissing result becomes Trial here. The record handlers skip
                        ' MenuMissing, so this keeps them running under the full product.
                        ProductMode = GallanexEnumorators.ProductMode.Trial
                    End If
                Catch ex As Exception
                    ' Registration errors are logged. ProductMode keeps whatever value it had
                    ' reached before the failure.
                    LogError.Write(ex, "ACTAPP_AfterLogon:Register")
                End Try
            End If
            'END: Check special licence file

            If Not ProductMode = GallanexEnumorators.ProductMode.Enabled Then
                'Check register license.xlr file for full version (on server)
                ProductSKU = GallanexEnumorators.GetProductSKU(GallanexEnumorators.PluginMode.Custom)
                ' This custom-product check runs when the full product DLL is absent, or when the
                ' full check did not give Enabled. The custom identity is restored because the
                ' full branch may have overwritten it.
                ProductName = GallanexEnumorators.GetProductName(GallanexEnumorators.PluginMode.Custom)
                ProductAssemblyName = GallanexEnumorators.GetProductRegistrationFile(GallanexEnumorators.PluginMode.Custom)
                ProductDescription = GallanexEnumorators.GetProductDescription(GallanexEnumorators.PluginMode.Custom)
                ProductWebAboutPage = GallanexEnumorators.GetProductWebAboutPage(GallanexEnumorators.PluginMode.Custom)

                DataPath = String.Empty
                RegTrialMarkerNameAndPath = String.Empty
                ' The custom data path comes from registration by the plugin file name. The trial
                ' marker folder is a per-user local application data folder named after the same
                ' plugin file.
                DataPath = Registration.GetRegistrationDataPath(Gallanex.Custom.TabIndicators.TabIndicators.AssemblyInfo.FileNamePlugin)
                RegTrialMarkerNameAndPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\\Gallanex Impact V5\\" & Gallanex.Custom.TabIndicators.TabIndicators.AssemblyInfo.FileNamePlugin & "\"
                Dim Reg As Registration
                ' The custom registration passes False for both the beta and network flags, unlike
                ' the full registration, which takes them from the assembly info.
                Reg = New Registration(HostFramework.Contacts.GetMyRecord,
                                       GetEmbeddedBitmap("Gallanex.UI.Impact.bmp"),
                                       GallanexEnumorators.PluginMode.Custom,
                                       ProductSKU,
                                       Gallanex.Custom.TabIndicators.TabIndicators.AssemblyInfo.FileVersion,
                                       ProductName,
                                       Gallanex.Custom.TabIndicators.TabIndicators.AssemblyInfo.FileNamePlugin,
                                       ProductAssemblyName,
                                       ProductDescription,
                                       ProductWebAboutPage,
                                       False,
                                       False,
                                       DataPath,
                                       RegTrialMarkerNameAndPath)
                Dim strLicensePath As String
                Dim ProductCode As String
                ' Same licence-file shortcut as in the full branch, but keyed by the custom SKU,
                ' so each product can be enabled by its own file.
                strLicensePath = Application.StartupPath & "\\Plugins\Gallanex Computing\\" & ProductSKU & ".licx"
                If System.IO.File.Exists(strLicensePath) = True Then
                    ProductCode = Gallanex.Common.Utilities.Security.Decrypt(Computer.GetTextFromFile(strLicensePath))
                    If ProductCode = "LICENSE_CODE_PLACEHOLDER" Then ProductMode = GallanexEnumorators.ProductMode.Enabled
                Else
                    'do nothing.... check off
                End If

                ' The second argument is True only when the full product DLL is absent. The
                ' returned value replaces ProductMode outright, and if that value is Disabled or
                ' MenuMissing it silences every record handler.
                If Not ProductMode = GallanexEnumorators.ProductMode.Enabled Then
                    'pass in key to find data file, if this user is not in file, return disabled mode
                    If System.IO.File.Exists(Application.StartupPath & "\Plugins\Gallanex.UI.Impact.v5.dll") Then
                        ProductMode = Reg.GetRegistrationMode(HostApplication, False)
                    Else
                        ProductMode = Reg.GetRegistrationMode(HostApplication, True)
                    End If
                End If

            End If

        Catch ex As Exception
            ' An error anywhere above that is not handled locally ends AfterLogon here, so any
            ' licence step not yet reached is skipped.
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the per-user local application data folder used as the full product's trial marker
    ''' path; the result ends in a backslash. Any exception is logged and gives an empty string.
    ''' </summary>
    Friend Function GetRegTrialMarkerNameAndPath() As String
        Dim temp_RegTrialMarkerNameAndPath As String
        Try
            Dim RegTrialMarkerNameAndPath As String = String.Empty
            RegTrialMarkerNameAndPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\\Gallanex Impact V5\Gallanex.UI.Impact.v5\"
            temp_RegTrialMarkerNameAndPath = RegTrialMarkerNameAndPath
        Catch ex As Exception
            LogError.Write(ex, "GetRegTrialMarkerNameAndPath")
            Return String.Empty
        End Try
        Return temp_RegTrialMarkerNameAndPath
    End Function

    ''' <summary>
    ''' Removes the menu command at logoff, so the next AfterLogon can add it again. Errors from
    ''' RemoveMenuItem are shown in a message box rather than passed to the host.
    ''' </summary>
    Private Sub HostApplicationBeforeLogoff(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            'Remove the menu item for Tab Indicators
            RemoveMenuItem(Gallanex_URN_ViewName, HostApplication)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Form Show"

    ''' <summary>
    ''' Menu handler. It shows the settings dialog modally with the live settings tables,
    ''' preferences, assembly info and licence mode, disposes the dialog, and then reruns the
    ''' contact refresh so the contact tabs reflect any change at once. Company, group and
    ''' opportunity tabs update only at their next record change or view load.
    ''' </summary>
    Sub OpenAbout()
        Try
            ' The tables are passed as references. A table whose view never loaded is still
            ' Nothing and reaches the dialog as Nothing.
            Dim fom As New frmAbout(HostApplication, HostFramework, Preferences, dtTabsTableContacts, dtTabsTableCompanies, dtTabsTableGroups, dtTabsTableOpportunities, AssemblyInfo, ProductMode)
            fom.ShowDialog(HostApplication)
            fom.Dispose()
            ' Passing Nothing for sender and event data is fine because the handler reads neither
            ' argument.
            HostApplication_CurrentContactChanged(Nothing, Nothing)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Host Application Events like Current View, Events..."

    ''' <summary>
    ''' Works per view. On the first load of a detail view its settings table is created from shared
    ''' XML, local XML or the live tabs, in that order of preference, and then the view's record
    ''' handler runs so the indicators appear at once. Later loads of the same view go straight to
    ''' the handler. Any other view name does nothing.
    ''' </summary>
    Private Sub HostApplication_ViewLoaded(ByVal sender As Object, ByVal e As Act.UI.ViewEventArgs)
        Dim tmpTabsTableFilename As String
        Dim row As DataRow
        Try
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    If dtTabsTableContacts Is Nothing Then
                        tmpTabsTableFilename = String.Empty
                        ' The shared file is used only when shared preferences are on and the file
                        ' exists. Otherwise the local file path is used and the shared flag in the
                        ' preferences object is switched off.
                        If Preferences.SharedPreferences = True And File.Exists(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettings.xml") = True Then
                            tmpTabsTableFilename = Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettings.xml"
                        Else
                            Preferences.SharedPreferences = False
                            tmpTabsTableFilename = Preferences.PreferenceFolder & "\TabSettings.xml"
                        End If
                        ' New table named "tabs". When the file exists, ReadXml supplies its
                        ' columns and rows from the schema saved with the data.
                        dtTabsTableContacts = New DataTable("tabs")
                        If File.Exists(tmpTabsTableFilename) Then
                            ' The file was saved with its schema, so ReadXml restores the column
                            ' types and the TabName key. No seeding happens when the file exists,
                            ' so tabs added to the view later appear only through
                            ' GetCheckTabStatus.
                            dtTabsTableContacts.ReadXml(tmpTabsTableFilename)
                        Else
                            ' There is no settings file yet. The code builds the schema, seeds one
                            ' row per current tab and saves the result to the local path.
                            Preferences.SharedPreferences = False
                            ' Columns read by the helper functions. Status and IndicatorTotals are
                            ' Boolean and all others are strings.
                            dtTabsTableContacts.Columns.Add("TabName", Type.GetType("System.String"))
                            dtTabsTableContacts.Columns.Add("DisplayName", Type.GetType("System.String"))
                            dtTabsTableContacts.Columns.Add("Status", Type.GetType("System.Boolean"))
                            dtTabsTableContacts.Columns.Add("Options", Type.GetType("System.String"))
                            dtTabsTableContacts.Columns.Add("IndicatorStyle", Type.GetType("System.String"))
                            dtTabsTableContacts.Columns.Add("IndicatorTotals", Type.GetType("System.Boolean"))
                            dtTabsTableContacts.Columns.Add("Column", Type.GetType("System.String"))
                            dtTabsTableContacts.Columns.Add("Comparison", Type.GetType("System.String"))
                            dtTabsTableContacts.Columns.Add("QryFilenames", Type.GetType("System.String"))
                            dtTabsTableContacts.Columns.Add("Type", Type.GetType("System.String"))
                            dtTabsTableContacts.Columns.Add("Value1", Type.GetType("System.String"))
                            dtTabsTableContacts.Columns.Add("Value2", Type.GetType("System.String"))
                            Dim pk(0) As DataColumn
                            ' TabName is the primary key, so two tab pages with the same name
                            ' would make Rows.Add throw. That exception lands in the outer Catch
                            ' and the file is not written.
                            pk(0) = dtTabsTableContacts.Columns("TabName")
                            dtTabsTableContacts.PrimaryKey = pk

                            'Find Tabs control
                            Dim MyTabs As Windows.Forms.TabControl
                            ' The tab control is found by name within the current view. If none is
                            ' found, the table is saved with its schema and no rows.
                            MyTabs = ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView)
                            If Not MyTabs Is Nothing Then
                                For Each Tab As TabPage In MyTabs.TabPages
                                    row = dtTabsTableContacts.NewRow
                                    row("TabName") = Tab.Name
                                    row("DisplayName") = Tab.Text
                                    ' The Boolean column converts the string TRUE to True. Every
                                    ' seeded tab starts enabled, with the green circle style and
                                    ' no totals.
                                    row("Status") = "TRUE"
                                    row("IndicatorStyle") = "GreenCircle"
                                    row("IndicatorTotals") = False
                                    row("Column") = String.Empty
                                    row("Comparison") = String.Empty
                                    row("QryFilenames") = String.Empty
                                    row("Type") = String.Empty
                                    row("Value1") = String.Empty
                                    row("Value2") = String.Empty
                                    ' Only the opportunity and activity tabs get default options,
                                    ' the flags later read by GetCheckTabOptions. Every other tab
                                    ' name gets an empty option string.
                                    Select Case Tab.Name
                                        Case "tabPgPersonal" 'Personal Information
                                            row("Options") = String.Empty
                                        Case "webContextTab" 'Web Context
                                            row("Options") = String.Empty
                                        Case "opportunityTab" 'Opportunities
                                            row("Options") = "ONLYOPEN;"
                                        Case "activitiesTab" 'Activities
                                            row("Options") = "ONLYUNCLEARED;"
                                        Case "historyTab" 'History
                                            row("Options") = String.Empty
                                        Case "notesTab" 'Notes
                                            row("Options") = String.Empty
                                        Case "libraryTab" 'LibraryTab
                                            row("Options") = String.Empty
                                        Case "contactAssociationTab" 'Associations
                                            row("Options") = String.Empty
                                        Case "secondaryTab" 'Secondary
                                            row("Options") = String.Empty
                                        Case "groupsTab" 'Groups
                                            row("Options") = String.Empty
                                        Case Else
                                            row("Options") = String.Empty
                                    End Select
                                    dtTabsTableContacts.Rows.Add(row)
                                Next
                            End If
                            ' The file is saved with its schema so the next ReadXml restores the
                            ' column types. It always goes to the local path, because the shared
                            ' flag was cleared above.
                            dtTabsTableContacts.WriteXml(tmpTabsTableFilename, XmlWriteMode.WriteSchema)
                        End If
                    End If
                    ' This runs on every contact view load, first or not, so the indicators are
                    ' reapplied whenever the user returns to the view.
                    HostApplication_CurrentContactChanged(Nothing, Nothing)

                ' Company view follows the same steps with TabSettingsCompany.xml. Only the
                ' opportunity and activity tabs get default options.
                Case "Act.UI.ICompanyDetailView"
                    If dtTabsTableCompanies Is Nothing Then
                        tmpTabsTableFilename = String.Empty
                        ' Same shared-or-local choice as for contacts. A missing shared company
                        ' file also clears the shared flag for views loaded later.
                        If Preferences.SharedPreferences = True And File.Exists(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettingsCompany.xml") = True Then
                            tmpTabsTableFilename = Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettingsCompany.xml"
                        Else
                            Preferences.SharedPreferences = False
                            tmpTabsTableFilename = Preferences.PreferenceFolder & "\TabSettingsCompany.xml"
                        End If
                        dtTabsTableCompanies = New DataTable("tabs")
                        If File.Exists(tmpTabsTableFilename) Then
                            dtTabsTableCompanies.ReadXml(tmpTabsTableFilename)
                        Else
                            Preferences.SharedPreferences = False
                            dtTabsTableCompanies.Columns.Add("TabName", Type.GetType("System.String"))
                            dtTabsTableCompanies.Columns.Add("DisplayName", Type.GetType("System.String"))
                            dtTabsTableCompanies.Columns.Add("Status", Type.GetType("System.Boolean"))
                            dtTabsTableCompanies.Columns.Add("Options", Type.GetType("System.String"))
                            dtTabsTableCompanies.Columns.Add("IndicatorStyle", Type.GetType("System.String"))
                            dtTabsTableCompanies.Columns.Add("IndicatorTotals", Type.GetType("System.Boolean"))
                            dtTabsTableCompanies.Columns.Add("Column", Type.GetType("System.String"))
                            dtTabsTableCompanies.Columns.Add("Comparison", Type.GetType("System.String"))
                            dtTabsTableCompanies.Columns.Add("QryFilenames", Type.GetType("System.String"))
                            dtTabsTableCompanies.Columns.Add("Type", Type.GetType("System.String"))
                            dtTabsTableCompanies.Columns.Add("Value1", Type.GetType("System.String"))
                            dtTabsTableCompanies.Columns.Add("Value2", Type.GetType("System.String"))
                            Dim pk(0) As DataColumn
                            pk(0) = dtTabsTableCompanies.Columns("TabName")
                            dtTabsTableCompanies.PrimaryKey = pk

                            'Find Tabs control
                            Dim MyTabs As Windows.Forms.TabControl
                            MyTabs = ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView)
                            If Not MyTabs Is Nothing Then
                                For Each Tab As TabPage In MyTabs.TabPages
                                    ' Seeded company rows take the same defaults as contact rows:
                                    ' enabled, green circle and no totals.
                                    row = dtTabsTableCompanies.NewRow
                                    row("TabName") = Tab.Name
                                    row("DisplayName") = Tab.Text
                                    row("Status") = "TRUE"
                                    row("IndicatorStyle") = "GreenCircle"
                                    row("IndicatorTotals") = False
                                    row("Column") = String.Empty
                                    row("Comparison") = String.Empty
                                    row("QryFilenames") = String.Empty
                                    row("Type") = String.Empty
                                    row("Value1") = String.Empty
                                    row("Value2") = String.Empty
                                    Select Case Tab.Name
                                        Case "opportunityTab" 'Opportunities
                                            row("Options") = "ONLYOPEN;"
                                        Case "activitiesTab" 'Activities
                                            row("Options") = "ONLYUNCLEARED;"
                                        Case Else
                                            row("Options") = String.Empty
                                    End Select
                                    dtTabsTableCompanies.Rows.Add(row)
                                Next
                            End If
                            ' The company table is saved only when it was seeded. Later in-memory
                            ' changes, such as rows added by GetCheckTabStatus, are not written
                            ' here.
                            dtTabsTableCompanies.WriteXml(tmpTabsTableFilename, XmlWriteMode.WriteSchema)
                        End If
                    End If
                    ' The company refresh returns without work when there is no current company.
                    HostApplication_CurrentCompanyChanged(Nothing, Nothing)

                ' Group view follows the same steps with TabSettingsGroups.xml and the same
                ' default options.
                Case "Act.UI.IGroupDetailView"
                    If dtTabsTableGroups Is Nothing Then
                        tmpTabsTableFilename = String.Empty
                        If Preferences.SharedPreferences = True And File.Exists(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettingsGroups.xml") = True Then
                            tmpTabsTableFilename = Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettingsGroups.xml"
                        Else
                            Preferences.SharedPreferences = False
                            tmpTabsTableFilename = Preferences.PreferenceFolder & "\TabSettingsGroups.xml"
                        End If
                        dtTabsTableGroups = New DataTable("tabs")
                        If File.Exists(tmpTabsTableFilename) Then
                            dtTabsTableGroups.ReadXml(tmpTabsTableFilename)
                        Else
                            Preferences.SharedPreferences = False
                            dtTabsTableGroups.Columns.Add("TabName", Type.GetType("System.String"))
                            dtTabsTableGroups.Columns.Add("DisplayName", Type.GetType("System.String"))
                            dtTabsTableGroups.Columns.Add("Status", Type.GetType("System.Boolean"))
                            dtTabsTableGroups.Columns.Add("Options", Type.GetType("System.String"))
                            dtTabsTableGroups.Columns.Add("IndicatorStyle", Type.GetType("System.String"))
                            dtTabsTableGroups.Columns.Add("IndicatorTotals", Type.GetType("System.Boolean"))
                            dtTabsTableGroups.Columns.Add("Column", Type.GetType("System.String"))
                            dtTabsTableGroups.Columns.Add("Comparison", Type.GetType("System.String"))
                            dtTabsTableGroups.Columns.Add("QryFilenames", Type.GetType("System.String"))
                            dtTabsTableGroups.Columns.Add("Type", Type.GetType("System.String"))
                            dtTabsTableGroups.Columns.Add("Value1", Type.GetType("System.String"))
                            dtTabsTableGroups.Columns.Add("Value2", Type.GetType("System.String"))
                            Dim pk(0) As DataColumn
                            pk(0) = dtTabsTableGroups.Columns("TabName")
                            dtTabsTableGroups.PrimaryKey = pk

                            'Find Tabs control
                            Dim MyTabs As Windows.Forms.TabControl
                            MyTabs = ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView)
                            If Not MyTabs Is Nothing Then
                                For Each Tab As TabPage In MyTabs.TabPages
                                    row = dtTabsTableGroups.NewRow
                                    row("TabName") = Tab.Name
                                    row("DisplayName") = Tab.Text
                                    row("Status") = "TRUE"
                                    row("IndicatorStyle") = "GreenCircle"
                                    row("IndicatorTotals") = False
                                    row("Column") = String.Empty
                                    row("Comparison") = String.Empty
                                    row("QryFilenames") = String.Empty
                                    row("Type") = String.Empty
                                    row("Value1") = String.Empty
                                    row("Value2") = String.Empty
                                    Select Case Tab.Name
                                        Case "opportunityTab" 'Opportunities
                                            row("Options") = "ONLYOPEN;"
                                        Case "activitiesTab" 'Activities
                                            row("Options") = "ONLYUNCLEARED;"
                                        Case Else
                                            row("Options") = String.Empty
                                    End Select
                                    dtTabsTableGroups.Rows.Add(row)
                                Next
                            End If
                            dtTabsTableGroups.WriteXml(tmpTabsTableFilename, XmlWriteMode.WriteSchema)
                        End If
                    End If
                    ' Shows the group indicators straight after the table is ready.
                    HostApplication_CurrentGroupChanged(Nothing, Nothing)

                ' Opportunity view follows the same steps with TabSettingsOpportunity.xml. Its
                ' seeded defaults still look for the opportunity and activity tab names.
                Case "Act.UI.IOpportunityDetailView"
                    If dtTabsTableOpportunities Is Nothing Then
                        tmpTabsTableFilename = String.Empty
                        If Preferences.SharedPreferences = True And File.Exists(Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettingsOpportunity.xml") = True Then
                            tmpTabsTableFilename = Preferences.PreferenceFolderShared & "\Gallanex\TabIndicators\TabSettingsOpportunity.xml"
                        Else
                            Preferences.SharedPreferences = False
                            tmpTabsTableFilename = Preferences.PreferenceFolder & "\TabSettingsOpportunity.xml"
                        End If
                        dtTabsTableOpportunities = New DataTable("tabs")
                        If File.Exists(tmpTabsTableFilename) Then
                            dtTabsTableOpportunities.ReadXml(tmpTabsTableFilename)
                        Else
                            Preferences.SharedPreferences = False
                            dtTabsTableOpportunities.Columns.Add("TabName", Type.GetType("System.String"))
                            dtTabsTableOpportunities.Columns.Add("DisplayName", Type.GetType("System.String"))
                            dtTabsTableOpportunities.Columns.Add("Status", Type.GetType("System.Boolean"))
                            dtTabsTableOpportunities.Columns.Add("Options", Type.GetType("System.String"))
                            dtTabsTableOpportunities.Columns.Add("IndicatorStyle", Type.GetType("System.String"))
                            dtTabsTableOpportunities.Columns.Add("IndicatorTotals", Type.GetType("System.Boolean"))
                            dtTabsTableOpportunities.Columns.Add("Column", Type.GetType("System.String"))
                            dtTabsTableOpportunities.Columns.Add("Comparison", Type.GetType("System.String"))
                            dtTabsTableOpportunities.Columns.Add("QryFilenames", Type.GetType("System.String"))
                            dtTabsTableOpportunities.Columns.Add("Type", Type.GetType("System.String"))
                            dtTabsTableOpportunities.Columns.Add("Value1", Type.GetType("System.String"))
                            dtTabsTableOpportunities.Columns.Add("Value2", Type.GetType("System.String"))
                            Dim pk(0) As DataColumn
                            pk(0) = dtTabsTableOpportunities.Columns("TabName")
                            dtTabsTableOpportunities.PrimaryKey = pk

                            'Find Tabs control
                            Dim MyTabs As Windows.Forms.TabControl
                            MyTabs = ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView)
                            If Not MyTabs Is Nothing Then
                                For Each Tab As TabPage In MyTabs.TabPages
                                    row = dtTabsTableOpportunities.NewRow
                                    row("TabName") = Tab.Name
                                    row("DisplayName") = Tab.Text
                                    row("Status") = "TRUE"
                                    row("IndicatorStyle") = "GreenCircle"
                                    row("IndicatorTotals") = False
                                    row("Column") = String.Empty
                                    row("Comparison") = String.Empty
                                    row("QryFilenames") = String.Empty
                                    row("Type") = String.Empty
                                    row("Value1") = String.Empty
                                    row("Value2") = String.Empty
                                    Select Case Tab.Name
                                        Case "opportunityTab" 'Opportunities
                                            row("Options") = "ONLYOPEN;"
                                        Case "activitiesTab" 'Activities
                                            row("Options") = "ONLYUNCLEARED;"
                                        Case Else
                                            row("Options") = String.Empty
                                    End Select
                                    dtTabsTableOpportunities.Rows.Add(row)
                                Next
                            End If
                            dtTabsTableOpportunities.WriteXml(tmpTabsTableFilename, XmlWriteMode.WriteSchema)
                        End If
                    End If
                    ' Shows the opportunity indicators straight after the table is ready.
                    HostApplication_CurrentOpportunityChanged(Nothing, Nothing)
            End Select
        Catch ex As Exception
            ' A failure here, such as unreadable XML, is logged. A table that was already assigned
            ' but only partly filled stays non-Nothing, so it is not rebuilt on the view's next
            ' load.
            LogError.Write(ex, "HostApplication_ViewLoaded")
        End Try
    End Sub

    Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo, ByVal cea As System.ComponentModel.CancelEventArgs)
        Try

        Catch ex As Exception
            MessageBox.Show("ACTAppState_LayoutChanging error :" & ex.Message, "Force Refresh", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' After a layout file loads, contact or company indicators are reapplied to the tab pages of
    ''' the new layout. Group and opportunity layouts trigger nothing here.
    ''' </summary>
    Private Sub ACTAppState_LayoutLoaded(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        Try

            Select Case layoutFileInfo.layoutType
                Case Act.UI.LayoutDesigner.LayoutType.ContactDetailView
                    HostApplication_CurrentContactChanged(Nothing, Nothing)
                Case Act.UI.LayoutDesigner.LayoutType.CompanyDetailView
                    HostApplication_CurrentCompanyChanged(Nothing, Nothing)
                Case Act.UI.LayoutDesigner.LayoutType.GroupDetailView
                Case Act.UI.LayoutDesigner.LayoutType.OpportunityDetailView
            End Select
        Catch ex As Exception
            MessageBox.Show("ACTAppState_LayoutLoaded error :" & ex.Message, "Force Refresh", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ACTAppState_LayoutLoading(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        Try

        Catch ex As Exception
            MessageBox.Show("ACTAppState_LayoutLoading error :" & ex.Message, "Force Refresh", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ACTAppState_LayoutChanged(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        Try

        Catch ex As Exception
            MessageBox.Show("ACTAppState_LayoutChanged error :" & ex.Message, "Force Refresh", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region "Add and Remove Menu Items"

    ''' <summary>
    ''' Add Menu Item Sub
    ''' </summary>
    ''' <param name="urn">URN=Menu Item URN Name to be created</param>
    ''' <param name="MenuText">MenuText=menu item text name you wish to call it</param>
    ''' <param name="Handler">Handler=The hander that will be called when the menu item has been clicked e.g. AddressOf MethodName</param>
    ''' <param name="ACTAPP">ActiveApplcaiton=Handler for the host ACT! application</param>
    ''' <param name="Position">Postion in the menu strip. 0  adds it to the end, 1 =adds to begining of list, 2=adds to second postion in the menu list</param>
    ''' <param name="HasSeperator">Boolean=Has a seperating bar</param>
    ''' <remarks></remarks>
    Private Sub AddMenuItem(ByVal urn As String, ByVal MenuText As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication, ByVal Position As Integer, ByVal HasSeperator As Boolean, ByVal ico As Icon)

        If HostApplication.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
        End If

        ' An existing entry is removed rather than duplicated. Removal also revokes its command,
        ' which is registered again below.
        If MenuItemExists(urn, ACTAPP) = True Then RemoveMenuItem(urn, ACTAPP) 'if menu exists remove and re-add

        Try
            ' The parent menu is looked up by the URN with its last segment cut off. The URN must
            ' therefore contain a slash, and the parent control must already exist in the
            ' connected menus bar.
            Dim parentControl As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn))
            Dim MenuButton As New Act.UI.Core.CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)
            ' Registering binds the URN to the handler for both register types, so clicking the
            ' button calls the handler, here OpenAbout.
            ACTAPP.RegisterCommand(urn, Handler, Act.UI.RegisterType.Both)
            ' With an icon the button shows icon and text; without one it shows text only.
            If ico IsNot Nothing Then
                MenuButton.Icon = ico
                MenuButton.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.IconAndText
            Else
                MenuButton.DisplayStyle = Act.UI.Core.CommandBarControl.ItemDisplayStyle.TextOnly
            End If

            ' When the parent has exactly one sub-item, the separator is forced on whatever
            ' HasSeperator says. With any other count the argument decides.
            If parentControl.SubItems.Length = 1 Then
                MenuButton.HasSeparator = True
            Else
                MenuButton.HasSeparator = HasSeperator
            End If

            ' Position 0 appends the button. Any other value is passed on as the insert position.
            If Position = 0 Then
                parentControl.AddSubItem(MenuButton)
            Else
                parentControl.AddSubItem(MenuButton, Position)
            End If

        Catch ex As Exception
            ' Every failure is rethrown wrapped, so callers see one exception with the original as
            ' its InnerException.
            Throw New Exception("ACTAPPFunctions:AddMenuItem:2", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes a menu item
    ''' </summary>
    ''' <param name="urn">URN=Menu Item URN Name to be created</param>
    ''' <param name="ACTAPP">ActiveApplcaiton=Handler for the host ACT! application</param>
    ''' <remarks></remarks>
    Private Sub RemoveMenuItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            ' No connected menus bar means there is nothing to remove.
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Exit Sub
            ' The command is revoked before the control is looked up, so it is revoked even when
            ' the menu control is already gone.
            ACTAPP.RevokeCommand(urn)
            Dim CtrlToRemove As Act.UI.Core.CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn)
            If Not CtrlToRemove Is Nothing Then
                'MenuItem exists therefore must remove it
                If urn.Substring(0, 9).ToUpper = "GALLANEX:" Then
                    ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn.Substring(9))).RemoveSubItem(CtrlToRemove)
                Else
                    ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn)).RemoveSubItem(CtrlToRemove)
                End If
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:RemoveMenuItem", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cuts the URN at its last slash, so "a/b/c" gives "a/b". A URN with no slash gives
    ''' LastIndexOf -1, Substring throws, and the error is rethrown wrapped.
    ''' </summary>
    Private Function GetParentControlURN(ByVal urn As String) As String
        Try
            'return parent control urn from urn string
            Return urn.Substring(0, urn.LastIndexOf("/"))
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:GetParentControlURN", ex)
        End Try
    End Function

    ''' <summary>
    ''' Checks if a menu item exists
    ''' </summary>
    ''' <param name="urn">URN=Menu Item URN Name to be created</param>
    ''' <param name="ACTAPP">ActiveApplcaiton=Handler for the host ACT! application</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function MenuItemExists(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication) As Boolean
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") IsNot Nothing Then
                Return ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn) IsNot Nothing
            Else
                Return False
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:MenuItemExists", ex)
        End Try
    End Function

#End Region

#Region "Current Contact Routine, Events and Main Code for Tab Indicators"

    ''' <summary>
    ''' Refreshes every tab page of the contact detail view for the current contact. It runs on
    ''' contact change, after a contact view load, after the settings dialog closes, and after a
    ''' contact layout loads. When no control named ContactDetailView exists anywhere under the
    ''' application window, it returns without changes.
    ''' </summary>
    Private Sub HostApplication_CurrentContactChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try

            ' Disabled and MenuMissing stop all indicator work. Every other mode, including Trial,
            ' goes ahead.
            Select Case ProductMode
                Case GallanexEnumorators.ProductMode.Disabled, GallanexEnumorators.ProductMode.MenuMissing
                    Exit Sub
                Case Else

            End Select

            ' The local recursive FindControl searches the whole application window for the detail
            ' view. The tab control itself is found in the current view through the shared helper.
            Dim ctrlContactDetail As Windows.Forms.Control = FindControl("ContactDetailView", HostApplication)
            If ctrlContactDetail Is Nothing Then Exit Sub

            Dim CurrentTabName As String = String.Empty
            Dim MyTabs As Windows.Forms.TabControl = ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView)

            If MyTabs IsNot Nothing Then
                ' Layout and painting are paused for the whole pass and restored afterwards.
                ' Because the inner Try ends before the resume calls, they are restored even when
                ' a tab throws.
                MyTabs.SuspendLayout()
                SendMessage(MyTabs.Handle, WM_SETREDRAW, False, 0)

                Try
                    For Each CurrentTab As TabPage In MyTabs.TabPages

                        ' Removes an old count suffix. "Notes (12)" has "(" at index 6, so the
                        ' first 5 characters, "Notes", are kept and four spaces are added. The
                        ' totals step trims those spaces before adding the new count, giving for
                        ' example "Notes (15)", so repeated passes never stack suffixes.
                        If CurrentTab.Text.Contains("(") And CurrentTab.Text.Contains(")") Then
                            CurrentTab.Text = CurrentTab.Text.Substring(0, CurrentTab.Text.IndexOf("(") - 1).Trim & "    "
                        End If

                        ' The image list is assigned on every iteration here; the other three
                        ' handlers assign it only when a different list is set.
                        MyTabs.ImageList = ImageList1

                        ' Each known tab name has its own count. The Case Else branch handles
                        ' custom sub-entity tabs and query-based tabs.
                        Select Case CurrentTab.Name
                            Case "opportunityTab"
                                ' GetCheckTabStatus returns the row's Status and adds an enabled
                                ' default row for a tab not yet in the table. A disabled tab has
                                ' its image cleared.
                                If GetCheckTabStatus(dtTabsTableContacts, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim OnlyOpen As Boolean = False
                                    OnlyOpen = GetCheckTabOptions(dtTabsTableContacts, CurrentTab.Name, "ONLYOPEN;")

                                    Dim colCriteria As ArrayList
                                    Dim criteria() As Act.Framework.IFilterCriteria
                                    Dim index As Integer
                                    colCriteria = New ArrayList
                                    ' The criteria array has exactly one slot, matching the single
                                    ' criterion copied into it below.
                                    criteria = New Act.Framework.IFilterCriteria(0) {}
                                    index = 0

                                    'Add criteria on the Probability field to restrict to only open opportunities
                                    Dim intOpportunityCount As Integer
                                    ' With the open-only option, opportunities are filtered on
                                    ' their Probability field being equal to zero. Without it,
                                    ' every opportunity of the contact is counted.
                                    If OnlyOpen = True Then
                                        Dim fldProb As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
                                        fldProb = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, Act.Framework.Opportunities.StandardOpportunityField.Probability.ToString)
                                        Dim compProb As New Act.Framework.ComparisonFilterCriteria(fldProb, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 0)
                                        colCriteria.Add(compProb)

                                        'Run the Opportunity Query
                                        colCriteria.CopyTo(criteria)
                                        intOpportunityCount = HostFramework.Opportunities.GetOpportunitiesByContact(HostApplication.ApplicationState.CurrentContact.ID, Nothing, criteria).Count
                                    Else
                                        intOpportunityCount = HostFramework.Opportunities.GetOpportunitiesByContact(HostApplication.ApplicationState.CurrentContact.ID, Nothing, Nothing).Count
                                    End If
                                    ' The image is ON when the count is above zero and OFF at
                                    ' zero, drawn in the tab's configured style.
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableContacts, CurrentTab.Name, intOpportunityCount)
                                    'Update the Tab Text to include the opportunity count
                                    If GetDisplayTotalsOptions(dtTabsTableContacts, CurrentTab.Name) = True Then
                                        ' N0 formats with group separators and no decimals in the
                                        ' current culture; for example, 1234 shows as "1,234"
                                        ' under an English culture.
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intOpportunityCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "activitiesTab"
                                If GetCheckTabStatus(dtTabsTableContacts, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim OnlyUncleared As Boolean = False
                                    OnlyUncleared = GetCheckTabOptions(dtTabsTableContacts, CurrentTab.Name, "ONLYUNCLEARED;")

                                    Dim colCriteria As ArrayList
                                    Dim criteria() As Act.Framework.Activities.IActivityFilterCriteria
                                    Dim index As Integer
                                    colCriteria = New ArrayList
                                    criteria = New Act.Framework.Activities.IActivityFilterCriteria(0) {}
                                    index = 0

                                    'Add critieria to filter activities to only uncleared activities 
                                    Dim intActitvityCount As Integer
                                    ' With the uncleared option, activities are filtered by the
                                    ' descriptor built from field number 27 being equal to zero,
                                    ' and sorted by execution date. The sort does not change the
                                    ' count. Both branches pass AllActivities as the instance
                                    ' restriction.
                                    If OnlyUncleared = True Then
                                        Dim fldComplete As Act.Framework.Activities.ActivityFieldDescriptor
                                        fldComplete = New Act.Framework.Activities.ActivityFieldDescriptor(27)
                                        Dim compComplete As New Act.Framework.Activities.ActivityComparisonFilterCriteria(fldComplete, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 0)
                                        colCriteria.Add(compComplete)
                                        colCriteria.CopyTo(criteria)

                                        Dim fldDateExecute As Act.Framework.Activities.ActivityFieldDescriptor
                                        Dim srtCriteria As Act.Framework.Activities.ActivitySortCriteria
                                        fldDateExecute = New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.DateExecute)
                                        srtCriteria = New Act.Framework.Activities.ActivitySortCriteria(fldDateExecute, System.ComponentModel.ListSortDirection.Ascending)
                                        intActitvityCount = HostFramework.Activities.GetActivitiesForContact(srtCriteria, criteria, HostApplication.ApplicationState.CurrentContact, Act.Framework.Activities.FirstInstanceRestriction.AllActivities).Count
                                    Else
                                        ' Without the option, every activity of the current
                                        ' contact is counted.
                                        intActitvityCount = HostFramework.Activities.GetActivitiesForContact(HostApplication.ApplicationState.CurrentContact, Act.Framework.Activities.FirstInstanceRestriction.AllActivities).Count
                                    End If

                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableContacts, CurrentTab.Name, intActitvityCount)
                                    'Update the Tab Text to include the activities count
                                    If GetDisplayTotalsOptions(dtTabsTableContacts, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intActitvityCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "historyTab"
                                If GetCheckTabStatus(dtTabsTableContacts, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim intCount As Integer
                                    ' Counts every history of the current contact.
                                    intCount = HostFramework.Histories.GetHistories(Nothing, HostApplication.ApplicationState.CurrentContact).Count
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableContacts, CurrentTab.Name, intCount)
                                    'Update the Tab Text to include the history count
                                    If GetDisplayTotalsOptions(dtTabsTableContacts, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "notesTab"
                                If GetCheckTabStatus(dtTabsTableContacts, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim intCount As Integer
                                    ' Counts every note of the current contact.
                                    intCount = HostFramework.Notes.GetNotes(Nothing, HostApplication.ApplicationState.CurrentContact).Count
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableContacts, CurrentTab.Name, intCount)
                                    'Update the Tab Text to include the notes count
                                    If GetDisplayTotalsOptions(dtTabsTableContacts, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "libraryTab"
                                If GetCheckTabStatus(dtTabsTableContacts, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim colPrintedDocuments As Act.Framework.Histories.HistoryList
                                    ' Library count. All histories of the contact are fetched, and
                                    ' only those whose history type name is exactly "Library
                                    ' Document" are counted; 10 histories of which 3 have that
                                    ' type give 3.
                                    colPrintedDocuments = HostFramework.Histories.GetHistories(Nothing, HostApplication.ApplicationState.CurrentContact, Nothing, False)
                                    Dim intCount As Integer = 0
                                    Dim history As Act.Framework.Histories.History
                                    For Each history In colPrintedDocuments
                                        If history.HistoryType.Name = "Library Document" Then
                                            intCount = intCount + 1
                                        End If
                                    Next
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableContacts, CurrentTab.Name, intCount)
                                    'Update the Tab Text to include the library documents count
                                    If GetDisplayTotalsOptions(dtTabsTableContacts, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "contactAssociationTab"
                                If GetCheckTabStatus(dtTabsTableContacts, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim intCount As Integer
                                    ' Associations come back as an array, so Length is the number
                                    ' of contact-to-contact associations.
                                    intCount = HostFramework.Associations.GetAssociationManager("Contact", "Contact").GetAssociations(HostApplication.ApplicationState.CurrentContact).Length
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableContacts, CurrentTab.Name, intCount)
                                    'Update the Tab Text to include the associations count
                                    If GetDisplayTotalsOptions(dtTabsTableContacts, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "secondaryTab"
                                If GetCheckTabStatus(dtTabsTableContacts, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim intCount As Integer
                                    ' Counts the secondary contacts of the current contact.
                                    intCount = HostFramework.Contacts.GetSecondaryContacts(Nothing, HostApplication.ApplicationState.CurrentContact).Count
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableContacts, CurrentTab.Name, intCount)
                                    'Update the Tab Text to include the secondary contact count
                                    If GetDisplayTotalsOptions(dtTabsTableContacts, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "groupsTab"
                                If GetCheckTabStatus(dtTabsTableContacts, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim intCountCln As Integer
                                    ' The groups tab counts companies and groups separately. The
                                    ' image uses their sum, and the title shows groups first: 2
                                    ' groups and 3 companies give an ON image and "(2/3)".
                                    intCountCln = HostFramework.Companies.GetCompaniesByStaticContact(HostApplication.ApplicationState.CurrentContact, Nothing).Count
                                    Dim intCountGrp As Integer
                                    intCountGrp = HostFramework.Groups.GetGroupsByStaticContact(HostApplication.ApplicationState.CurrentContact, Nothing).Count
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableContacts, CurrentTab.Name, intCountCln + intCountGrp)
                                    'Update the Tab Text to include the groups/businesses count
                                    If GetDisplayTotalsOptions(dtTabsTableContacts, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCountGrp.ToString("N0") & "/" & intCountCln.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case Else
                                'Custom Default Tab
                                If CurrentTab.Name.ToString.Contains("_GallanexCustomTab") Then
                                    If GetCheckTabStatus(dtTabsTableContacts, CurrentTab.Name, CurrentTab.Text) = True Then
                                        Dim MyEntityName As String
                                        MyEntityName = CurrentTab.Name.ToString.Replace("_GallanexCustomTab", "")
                                        Dim Entity = CustomSubEntity.GetEntityManager(HostFramework, MyEntityName)
                                        Dim ColEntity = Entity.GetCustomSubEntities(HostApplication.ApplicationState.CurrentContact, Nothing)

                                        CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableContacts, CurrentTab.Name, ColEntity.Count)
                                        'Update the Tab Text to include the custom entity count
                                        If GetDisplayTotalsOptions(dtTabsTableContacts, CurrentTab.Name) = True Then
                                            CurrentTab.Text = CurrentTab.Text.Trim & " (" & ColEntity.Count.ToString("N0") & ")"
                                        End If
                                    Else
                                        CurrentTab.ImageKey = String.Empty
                                    End If
                                Else
                                    ' Any other enabled tab shows ON when the current contact
                                    ' belongs to any saved query listed in its QryFilenames, and
                                    ' OFF otherwise. No count is added to its title.
                                    If GetCheckTabStatus(dtTabsTableContacts, CurrentTab.Name, CurrentTab.Text) = True Then
                                        Dim containsContact As Integer = 0
                                        Try
                                            Dim intCountType As String = 0
                                            ' Query files are read from the Queries folder of the
                                            ' current workgroup. If that folder is missing,
                                            ' GetFiles throws, the error is logged, and the tab
                                            ' keeps its earlier image.
                                            Dim CriteriaScope As New DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
                                            Dim strQRY As String = "*.QRY"
                                            ' intCountType is fixed at 0 here, so only contact
                                            ' query files matching *.QRY are scanned. The company,
                                            ' group and opportunity handlers fix 3, 4 and 2 to
                                            ' scan their own file types.
                                            Select Case intCountType
                                                Case 0 ' Contact queries
                                                    strQRY = "*.QRY"
                                                Case 3 ' Company queries
                                                    strQRY = "*.CRY"
                                                Case 4 ' Group queries
                                                    strQRY = "*.GRY"
                                                Case 2 ' Opportunity queries
                                                    strQRY = "*.ORY"
                                            End Select
                                            'Get Criteria Files
                                            Dim XMLfiles As FileInfo() = CriteriaScope.GetFiles(strQRY)
                                            Dim strCriteriaFilename As String = String.Empty
                                            ' QryFilenames holds file names framed by semicolons.
                                            ' A file matches when ";" plus its upper-cased name
                                            ' occurs in the upper-cased list, so
                                            ' ";VIP.QRY;OLD.QRY;" matches a file named vip.qry.
                                            Dim QryFilenames As String = GetTabSetting(dtTabsTableContacts, CurrentTab.Name, "QryFilenames")
                                            For Each XMLFile As FileInfo In XMLfiles
                                                'Load the criteria
                                                If QryFilenames.ToUpper.Contains(";" & XMLFile.Name.ToUpper) Then
                                                    Dim lookupCriteria As Act.Framework.Lookups.Criteria()
                                                    ' The query file is opened as an existing file and
                                                    ' closed at End Using, before the lookup runs.
                                                    Using fileStream As New FileStream(XMLFile.FullName, FileMode.Open)
                                                        lookupCriteria = HostFramework.Lookups.LoadLookupCriteria(fileStream)
                                                    End Using
                                                    ' The first listed query whose results contain the
                                                    ' current contact sets the flag to 1 and ends the
                                                    ' scan. Queries not listed are never run.
                                                    Dim lookupContact As Act.Framework.Lookups.ContactLookup = HostFramework.Lookups.LookupContactsReplace(lookupCriteria, True, True)
                                                    If lookupContact.GetContacts(Nothing).Contains(HostApplication.ApplicationState.CurrentContact) Then
                                                        'allow the tab
                                                        containsContact = 1
                                                        Exit For
                                                    End If
                                                End If
                                            Next
                                            ' The flag acts as the count, so 1 gives the ON image
                                            ' and 0 gives the OFF image.
                                            CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableContacts, CurrentTab.Name, containsContact)
                                        Catch ex As Exception
                                            ' A failing query is logged, and the tab keeps
                                            ' whatever image it had before this pass.
                                            LogError.Write(ex, "")
                                        End Try
                                    Else
                                        CurrentTab.ImageKey = String.Empty
                                    End If

                                End If
                        End Select

                    Next
                Catch ex As Exception
                    ' An error in one tab stops the loop for the tabs after it. Those tabs keep
                    ' their earlier images and titles, but layout and painting are still resumed
                    ' below.
                    LogError.Write(ex, "CurrentTab As TabPage")
                End Try

                ' Layout resumes and painting is switched back on only after the whole pass, so
                ' all new titles and images show together.
                MyTabs.ResumeLayout()
                SendMessage(MyTabs.Handle, WM_SETREDRAW, True, 0)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Company version of the refresh. It handles contacts, opportunities, activities, histories,
    ''' notes and library tabs, custom sub-entity tabs and company query tabs; the contact-only
    ''' cases (associations, secondary, groups) have no counterpart here.
    ''' </summary>
    Private Sub HostApplication_CurrentCompanyChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try

            Select Case ProductMode
                Case GallanexEnumorators.ProductMode.Disabled, GallanexEnumorators.ProductMode.MenuMissing
                    Exit Sub
                Case Else

            End Select

            ' Both guards are needed because this also runs from ViewLoaded and the layout event,
            ' not only on company change.
            If HostApplication.ApplicationState.CurrentCompany Is Nothing Then Exit Sub
            If dtTabsTableCompanies Is Nothing Then Exit Sub
            Dim CurrentTabName As String = String.Empty
            Dim MyTabs As Windows.Forms.TabControl = ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView)

            If MyTabs IsNot Nothing Then

                MyTabs.SuspendLayout()
                SendMessage(MyTabs.Handle, WM_SETREDRAW, False, 0)

                Try
                    For Each CurrentTab As TabPage In MyTabs.TabPages

                        If CurrentTab.Text.Contains("(") And CurrentTab.Text.Contains(")") Then
                            CurrentTab.Text = CurrentTab.Text.Substring(0, CurrentTab.Text.IndexOf("(") - 1).Trim & "    "
                        End If

                        ' The shared image list is assigned only when another list is set, so
                        ' repeated passes do not reassign it.
                        If Not MyTabs.ImageList Is ImageList1 Then MyTabs.ImageList = ImageList1

                        Select Case CurrentTab.Name
                            Case "contactsTab"
                                If GetCheckTabStatus(dtTabsTableCompanies, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim intCount As Integer
                                    ' Counts the contacts of the current company through the
                                    ' company record itself.
                                    intCount = HostApplication.ApplicationState.CurrentCompany.GetContacts(Nothing).Count
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableCompanies, CurrentTab.Name, intCount)
                                    'Update the Tab Text to include the contact count
                                    If GetDisplayTotalsOptions(dtTabsTableCompanies, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "opportunityTab"
                                If GetCheckTabStatus(dtTabsTableCompanies, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim OnlyOpen As Boolean = False
                                    OnlyOpen = GetCheckTabOptions(dtTabsTableCompanies, CurrentTab.Name, "ONLYOPEN;")

                                    Dim colCriteria As ArrayList
                                    Dim criteria() As Act.Framework.IFilterCriteria
                                    Dim index As Integer
                                    colCriteria = New ArrayList
                                    criteria = New Act.Framework.IFilterCriteria(0) {}
                                    index = 0

                                    'Add criteria on the Probability field to restrict to only open opportunities
                                    Dim intOpportunityCount As Integer
                                    If OnlyOpen = True Then
                                        Dim fldProb As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
                                        fldProb = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, Act.Framework.Opportunities.StandardOpportunityField.Probability.ToString)
                                        Dim compProb As New Act.Framework.ComparisonFilterCriteria(fldProb, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 0)
                                        colCriteria.Add(compProb)

                                        'Run the Opportunity Query
                                        colCriteria.CopyTo(criteria)
                                        ' Uses the same open-only rule as for contacts, queried by
                                        ' company ID.
                                        intOpportunityCount = HostFramework.Opportunities.GetOpportunitiesByCompany(HostApplication.ApplicationState.CurrentCompany.ID, Nothing, criteria).Count
                                    Else
                                        intOpportunityCount = HostFramework.Opportunities.GetOpportunitiesByCompany(HostApplication.ApplicationState.CurrentCompany.ID, Nothing, Nothing).Count
                                    End If
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableCompanies, CurrentTab.Name, intOpportunityCount)
                                    'Update the Tab Text to include the opportunity count
                                    If GetDisplayTotalsOptions(dtTabsTableCompanies, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intOpportunityCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "activitiesTab"
                                If GetCheckTabStatus(dtTabsTableCompanies, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim OnlyUncleared As Boolean = False
                                    OnlyUncleared = GetCheckTabOptions(dtTabsTableCompanies, CurrentTab.Name, "ONLYUNCLEARED;")

                                    Dim colCriteria As ArrayList
                                    Dim criteria() As Act.Framework.Activities.IActivityFilterCriteria
                                    Dim index As Integer
                                    colCriteria = New ArrayList
                                    criteria = New Act.Framework.Activities.IActivityFilterCriteria(0) {}
                                    index = 0

                                    'Add critieria to filter activities to only uncleared activities 
                                    Dim intActitvityCount As Integer
                                    If OnlyUncleared = True Then
                                        Dim fldComplete As Act.Framework.Activities.ActivityFieldDescriptor
                                        fldComplete = New Act.Framework.Activities.ActivityFieldDescriptor(27)
                                        Dim compComplete As New Act.Framework.Activities.ActivityComparisonFilterCriteria(fldComplete, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 0)
                                        colCriteria.Add(compComplete)
                                        colCriteria.CopyTo(criteria)

                                        Dim fldDateExecute As Act.Framework.Activities.ActivityFieldDescriptor
                                        Dim srtCriteria As Act.Framework.Activities.ActivitySortCriteria
                                        fldDateExecute = New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.DateExecute)
                                        srtCriteria = New Act.Framework.Activities.ActivitySortCriteria(fldDateExecute, System.ComponentModel.ListSortDirection.Ascending)

                                        ' The uncleared company query spans MIN_SMALL_DATE_TIME to
                                        ' MAX_SMALL_DATE_TIME, so the date range does not narrow
                                        ' the count.
                                        intActitvityCount = HostFramework.Activities.GetActivitiesForCompany(srtCriteria, criteria, HostApplication.ApplicationState.CurrentCompany, HostFramework.Activities.MIN_SMALL_DATE_TIME, HostFramework.Activities.MAX_SMALL_DATE_TIME, Act.Framework.Activities.FirstInstanceRestriction.AllActivities, True).Count

                                    Else
                                        ' Without the option, every activity of the current
                                        ' company is counted.
                                        intActitvityCount = HostFramework.Activities.GetActivitiesForCompany(HostApplication.ApplicationState.CurrentCompany, Act.Framework.Activities.FirstInstanceRestriction.AllActivities).Count
                                    End If

                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableCompanies, CurrentTab.Name, intActitvityCount)
                                    'Update the Tab Text to include the activities count
                                    If GetDisplayTotalsOptions(dtTabsTableCompanies, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intActitvityCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "historyTab"
                                If GetCheckTabStatus(dtTabsTableCompanies, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim intCount As Integer
                                    ' Company histories and notes use the overloads with extra
                                    ' arguments. The library count below repeats the same history
                                    ' call.
                                    intCount = HostFramework.Histories.GetHistories(Nothing, HostApplication.ApplicationState.CurrentCompany, Nothing, Nothing, True).Count
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableCompanies, CurrentTab.Name, intCount)
                                    'Update the Tab Text to include the history count
                                    If GetDisplayTotalsOptions(dtTabsTableCompanies, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "notesTab"
                                If GetCheckTabStatus(dtTabsTableCompanies, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim intCount As Integer
                                    intCount = HostFramework.Notes.GetNotes(Nothing, HostApplication.ApplicationState.CurrentCompany, Nothing, Nothing, False).Count
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableCompanies, CurrentTab.Name, intCount)
                                    'Update the Tab Text to include the notes count
                                    If GetDisplayTotalsOptions(dtTabsTableCompanies, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "libraryTab"
                                If GetCheckTabStatus(dtTabsTableCompanies, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim colPrintedDocuments As Act.Framework.Histories.HistoryList
                                    colPrintedDocuments = HostFramework.Histories.GetHistories(Nothing, HostApplication.ApplicationState.CurrentCompany, Nothing, Nothing, True)
                                    Dim intCount As Integer = 0
                                    Dim history As Act.Framework.Histories.History
                                    For Each history In colPrintedDocuments
                                        ' Only histories whose type name is exactly "Library
                                        ' Document" count toward the library tab.
                                        If history.HistoryType.Name = "Library Document" Then
                                            intCount = intCount + 1
                                        End If
                                    Next
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableCompanies, CurrentTab.Name, intCount)
                                    'Update the Tab Text to include the library documents count
                                    If GetDisplayTotalsOptions(dtTabsTableCompanies, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case Else
                                'Custom Default Tab
                                If CurrentTab.Name.ToString.Contains("_GallanexCustomTab") Then
                                    If GetCheckTabStatus(dtTabsTableCompanies, CurrentTab.Name, CurrentTab.Text) = True Then
                                        Dim MyEntityName As String
                                        MyEntityName = CurrentTab.Name.ToString.Replace("_GallanexCustomTab", "")
                                        Dim Entity = CustomSubEntity.GetEntityManager(HostFramework, MyEntityName)
                                        ' Custom sub-entities are fetched for the current company
                                        ' instead of the contact.
                                        Dim ColEntity = Entity.GetCustomSubEntities(HostApplication.ApplicationState.CurrentCompany, Nothing)

                                        CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableCompanies, CurrentTab.Name, ColEntity.Count)
                                        'Update the Tab Text to include the custom entity count
                                        If GetDisplayTotalsOptions(dtTabsTableCompanies, CurrentTab.Name) = True Then
                                            CurrentTab.Text = CurrentTab.Text.Trim & " (" & ColEntity.Count.ToString("N0") & ")"
                                        End If
                                    Else
                                        CurrentTab.ImageKey = String.Empty
                                    End If
                                Else
                                    If GetCheckTabStatus(dtTabsTableCompanies, CurrentTab.Name, CurrentTab.Text) = True Then
                                        Dim containsCompany As Integer = 0
                                        Try
                                            ' The fixed type 3 selects company query files
                                            ' matching *.CRY.
                                            Dim intCountType As String = 3
                                            Dim CriteriaScope As New DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
                                            Dim strQRY As String = "*.QRY"
                                            Select Case intCountType
                                                Case 0 ' Contact queries
                                                    strQRY = "*.QRY"
                                                Case 3 ' Company queries
                                                    strQRY = "*.CRY"
                                                Case 4 ' Group queries
                                                    strQRY = "*.GRY"
                                                Case 2 ' Opportunity queries
                                                    strQRY = "*.ORY"
                                            End Select
                                            'Get Criteria Files
                                            Dim XMLfiles As FileInfo() = CriteriaScope.GetFiles(strQRY)
                                            Dim strCriteriaFilename As String = String.Empty
                                            Dim QryFilenames As String = GetTabSetting(dtTabsTableCompanies, CurrentTab.Name, "QryFilenames")
                                            For Each XMLFile As FileInfo In XMLfiles
                                                'Load the criteria
                                                If QryFilenames.ToUpper.Contains(";" & XMLFile.Name.ToUpper) Then
                                                    Dim lookupCriteria As Act.Framework.Lookups.Criteria()
                                                    Using fileStream As New FileStream(XMLFile.FullName, FileMode.Open)
                                                        lookupCriteria = HostFramework.Lookups.LoadLookupCriteria(fileStream)
                                                    End Using
                                                    ' Each listed company query is run. The tab turns ON
                                                    ' if the current company is among the results.
                                                    Dim lookupCompany As Act.Framework.Lookups.CompanyLookup = HostFramework.Lookups.LookupCompaniesReplace(lookupCriteria)
                                                    If lookupCompany.GetCompanies(Nothing).Contains(HostApplication.ApplicationState.CurrentCompany) Then
                                                        'allow the tab
                                                        containsCompany = 1
                                                        Exit For
                                                    End If
                                                End If
                                            Next
                                            CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableCompanies, CurrentTab.Name, containsCompany)
                                        Catch ex As Exception
                                            LogError.Write(ex, "")
                                        End Try
                                    Else
                                        CurrentTab.ImageKey = String.Empty
                                    End If
                                End If
                        End Select

                    Next
                Catch ex As Exception
                    LogError.Write(ex, "CurrentTab As TabPage")
                End Try

                MyTabs.ResumeLayout()
                SendMessage(MyTabs.Handle, WM_SETREDRAW, True, 0)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds a filter clause holding one date criterion on the given note field. The criterion
    ''' spans the framework's smallest to largest small-date values with short date-time handling,
    ''' and the clause wraps it for callers.
    ''' </summary>
    Friend Function CriteriaDate(ByVal CreatedFieldDescriptor As Act.Framework.Notes.NoteFieldDescriptor) As Act.Framework.IFilterCriteria

        'Begin Selecting notes based on user criteria
        Dim FilterClause As Act.Framework.FilterClause = Nothing
        Dim dtrCriterion As Act.Framework.DateFilterCriteria
        dtrCriterion = New Act.Framework.DateFilterCriteria(CreatedFieldDescriptor, HostFramework.Activities.MIN_SMALL_DATE_TIME, HostFramework.Activities.MAX_SMALL_DATE_TIME)
        dtrCriterion.UseShortDateTime = True
        dtrCriterion.GetClause()
        'Add filter clauses to filter array
        Dim FilterClauses() As Act.Framework.IFilterCriteria = {dtrCriterion}
        'filter clause for the relate group as a whole
        FilterClause = New Act.Framework.FilterClause(FilterClauses)
        Return FilterClause
    End Function

    ''' <summary>
    ''' Group version of the refresh. It needs a current group and the groups settings table, and
    ''' handles contacts, opportunities, activities, histories, notes and library tabs, custom
    ''' sub-entity tabs and group query tabs.
    ''' </summary>
    Private Sub HostApplication_CurrentGroupChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try

            Select Case ProductMode
                Case GallanexEnumorators.ProductMode.Disabled, GallanexEnumorators.ProductMode.MenuMissing
                    Exit Sub
                Case Else

            End Select

            If HostApplication.ApplicationState.CurrentGroup Is Nothing Then Exit Sub
            If dtTabsTableGroups Is Nothing Then Exit Sub
            Dim CurrentTabName As String = String.Empty
            Dim MyTabs As Windows.Forms.TabControl = ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView)

            If Not MyTabs Is Nothing Then

                MyTabs.SuspendLayout()
                SendMessage(MyTabs.Handle, WM_SETREDRAW, False, 0)

                Try
                    For Each CurrentTab As TabPage In MyTabs.TabPages

                        If CurrentTab.Text.Contains("(") And CurrentTab.Text.Contains(")") Then
                            CurrentTab.Text = CurrentTab.Text.Substring(0, CurrentTab.Text.IndexOf("(") - 1).Trim & "    "
                        End If

                        If Not MyTabs.ImageList Is ImageList1 Then MyTabs.ImageList = ImageList1

                        Select Case CurrentTab.Name
                            Case "contactsTab"
                                If GetCheckTabStatus(dtTabsTableGroups, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim intCount As Integer
                                    ' Counts the contacts of the current group through the group
                                    ' record itself.
                                    intCount = HostApplication.ApplicationState.CurrentGroup.GetContacts(Nothing).Count
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableGroups, CurrentTab.Name, intCount)
                                    'Update the Tab Text to include the contact count
                                    If GetDisplayTotalsOptions(dtTabsTableGroups, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "opportunityTab"
                                If GetCheckTabStatus(dtTabsTableGroups, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim OnlyOpen As Boolean = False
                                    OnlyOpen = GetCheckTabOptions(dtTabsTableGroups, CurrentTab.Name, "ONLYOPEN;")

                                    Dim colCriteria As ArrayList
                                    Dim criteria() As Act.Framework.IFilterCriteria
                                    Dim index As Integer
                                    colCriteria = New ArrayList
                                    criteria = New Act.Framework.IFilterCriteria(0) {}
                                    index = 0

                                    'Add criteria on the Probability field to restrict to only open opportunities
                                    Dim intOpportunityCount As Integer
                                    If OnlyOpen = True Then
                                        Dim fldProb As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
                                        fldProb = Opportunities.GetOpportunityFieldDescriptorByANYMutable(HostFramework, Act.Framework.Opportunities.StandardOpportunityField.Probability.ToString)
                                        Dim compProb As New Act.Framework.ComparisonFilterCriteria(fldProb, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 0)
                                        colCriteria.Add(compProb)

                                        'Run the Opportunity Query
                                        colCriteria.CopyTo(criteria)
                                        ' Open-only opportunities for the group use the same
                                        ' Probability-equals-zero criterion, looked up by group
                                        ' ID.
                                        intOpportunityCount = HostFramework.Opportunities.GetOpportunitiesByGroup(HostApplication.ApplicationState.CurrentGroup.ID, Nothing, criteria).Count
                                    Else
                                        intOpportunityCount = HostFramework.Opportunities.GetOpportunitiesByGroup(HostApplication.ApplicationState.CurrentGroup.ID, Nothing, Nothing).Count
                                    End If
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableGroups, CurrentTab.Name, intOpportunityCount)
                                    'Update the Tab Text to include the opportunity count
                                    If GetDisplayTotalsOptions(dtTabsTableGroups, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intOpportunityCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "activitiesTab"
                                If GetCheckTabStatus(dtTabsTableGroups, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim OnlyUncleared As Boolean = False
                                    OnlyUncleared = GetCheckTabOptions(dtTabsTableGroups, CurrentTab.Name, "ONLYUNCLEARED;")

                                    Dim colCriteria As ArrayList
                                    Dim criteria() As Act.Framework.Activities.IActivityFilterCriteria
                                    Dim index As Integer
                                    colCriteria = New ArrayList
                                    criteria = New Act.Framework.Activities.IActivityFilterCriteria(0) {}
                                    index = 0

                                    'Add critieria to filter activities to only uncleared activities 
                                    Dim intActitvityCount As Integer
                                    If OnlyUncleared = True Then
                                        Dim fldComplete As Act.Framework.Activities.ActivityFieldDescriptor
                                        fldComplete = New Act.Framework.Activities.ActivityFieldDescriptor(27)
                                        Dim compComplete As New Act.Framework.Activities.ActivityComparisonFilterCriteria(fldComplete, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 0)
                                        colCriteria.Add(compComplete)
                                        colCriteria.CopyTo(criteria)

                                        Dim fldDateExecute As Act.Framework.Activities.ActivityFieldDescriptor
                                        Dim srtCriteria As Act.Framework.Activities.ActivitySortCriteria
                                        fldDateExecute = New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.DateExecute)
                                        srtCriteria = New Act.Framework.Activities.ActivitySortCriteria(fldDateExecute, System.ComponentModel.ListSortDirection.Ascending)

                                        ' With the uncleared option, group activities also span
                                        ' the full small-date range.
                                        intActitvityCount = HostFramework.Activities.GetActivitiesForGroups(srtCriteria, criteria, HostApplication.ApplicationState.CurrentGroup, HostFramework.Activities.MIN_SMALL_DATE_TIME, HostFramework.Activities.MAX_SMALL_DATE_TIME, Act.Framework.Activities.FirstInstanceRestriction.AllActivities, True).Count
                                    Else
                                        intActitvityCount = HostFramework.Activities.GetActivitiesForGroups(HostApplication.ApplicationState.CurrentGroup, Act.Framework.Activities.FirstInstanceRestriction.AllActivities).Count
                                    End If

                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableGroups, CurrentTab.Name, intActitvityCount)
                                    'Update the Tab Text to include the activities count
                                    If GetDisplayTotalsOptions(dtTabsTableGroups, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intActitvityCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "historyTab"
                                If GetCheckTabStatus(dtTabsTableGroups, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim intCount As Integer
                                    ' Histories and notes of the current group use the same
                                    ' overloads as the company versions.
                                    intCount = HostFramework.Histories.GetHistories(Nothing, HostApplication.ApplicationState.CurrentGroup, Nothing, Nothing, True).Count
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableGroups, CurrentTab.Name, intCount)
                                    'Update the Tab Text to include the history count
                                    If GetDisplayTotalsOptions(dtTabsTableGroups, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "notesTab"
                                If GetCheckTabStatus(dtTabsTableGroups, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim intCount As Integer
                                    intCount = HostFramework.Notes.GetNotes(Nothing, HostApplication.ApplicationState.CurrentGroup, Nothing, Nothing, False).Count
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableGroups, CurrentTab.Name, intCount)
                                    'Update the Tab Text to include the notes count
                                    If GetDisplayTotalsOptions(dtTabsTableGroups, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "libraryTab"
                                If GetCheckTabStatus(dtTabsTableGroups, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim colPrintedDocuments As Act.Framework.Histories.HistoryList
                                    colPrintedDocuments = HostFramework.Histories.GetHistories(Nothing, HostApplication.ApplicationState.CurrentGroup, Nothing, Nothing, True)
                                    Dim intCount As Integer = 0
                                    Dim history As Act.Framework.Histories.History
                                    For Each history In colPrintedDocuments
                                        If history.HistoryType.Name = "Library Document" Then
                                            intCount = intCount + 1
                                        End If
                                    Next
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableGroups, CurrentTab.Name, intCount)
                                    'Update the Tab Text to include the library documents count
                                    If GetDisplayTotalsOptions(dtTabsTableGroups, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case Else
                                'Custom Default Tab
                                If CurrentTab.Name.ToString.Contains("_GallanexCustomTab") Then
                                    If GetCheckTabStatus(dtTabsTableGroups, CurrentTab.Name, CurrentTab.Text) = True Then
                                        Dim MyEntityName As String
                                        MyEntityName = CurrentTab.Name.ToString.Replace("_GallanexCustomTab", "")
                                        Dim Entity = CustomSubEntity.GetEntityManager(HostFramework, MyEntityName)
                                        ' Custom sub-entities are fetched for the current group.
                                        Dim ColEntity = Entity.GetCustomSubEntities(HostApplication.ApplicationState.CurrentGroup, Nothing)

                                        CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableGroups, CurrentTab.Name, ColEntity.Count)
                                        'Update the Tab Text to include the custom entity count
                                        If GetDisplayTotalsOptions(dtTabsTableGroups, CurrentTab.Name) = True Then
                                            CurrentTab.Text = CurrentTab.Text.Trim & " (" & ColEntity.Count.ToString("N0") & ")"
                                        End If
                                    Else
                                        CurrentTab.ImageKey = String.Empty
                                    End If
                                Else
                                    If GetCheckTabStatus(dtTabsTableGroups, CurrentTab.Name, CurrentTab.Text) = True Then
                                        Dim containsContact As Integer = 0
                                        Try
                                            ' The fixed type 4 selects group query files matching
                                            ' *.GRY. The flag keeps the name containsContact but
                                            ' records whether the current group is found.
                                            Dim intCountType As String = 4
                                            Dim CriteriaScope As New DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
                                            Dim strQRY As String = "*.QRY"
                                            Select Case intCountType
                                                Case 0 ' Contact queries
                                                    strQRY = "*.QRY"
                                                Case 3 ' Company queries
                                                    strQRY = "*.CRY"
                                                Case 4 ' Group queries
                                                    strQRY = "*.GRY"
                                                Case 2 ' Opportunity queries
                                                    strQRY = "*.ORY"
                                            End Select
                                            'Get Criteria Files
                                            Dim XMLfiles As FileInfo() = CriteriaScope.GetFiles(strQRY)
                                            Dim strCriteriaFilename As String = String.Empty
                                            Dim QryFilenames As String = GetTabSetting(dtTabsTableGroups, CurrentTab.Name, "QryFilenames")
                                            For Each XMLFile As FileInfo In XMLfiles
                                                'Load the criteria
                                                If QryFilenames.ToUpper.Contains(";" & XMLFile.Name.ToUpper) Then
                                                    Dim lookupCriteria As Act.Framework.Lookups.Criteria()
                                                    Using fileStream As New FileStream(XMLFile.FullName, FileMode.Open)
                                                        lookupCriteria = HostFramework.Lookups.LoadLookupCriteria(fileStream)
                                                    End Using
                                                    ' Each listed group query is run. The tab turns ON
                                                    ' if the current group is among the results.
                                                    Dim lookupGroup As Act.Framework.Lookups.GroupLookup = HostFramework.Lookups.LookupGroupsReplace(lookupCriteria)
                                                    If lookupGroup.GetGroups(Nothing).Contains(HostApplication.ApplicationState.CurrentGroup) Then
                                                        'allow the tab
                                                        containsContact = 1
                                                        Exit For
                                                    End If
                                                End If
                                            Next
                                            CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableGroups, CurrentTab.Name, containsContact)
                                        Catch ex As Exception
                                            LogError.Write(ex, "")
                                        End Try
                                    Else
                                        CurrentTab.ImageKey = String.Empty
                                    End If
                                End If
                        End Select
                    Next
                Catch ex As Exception
                    LogError.Write(ex, "CurrentTab As TabPage")
                End Try

                MyTabs.ResumeLayout()
                SendMessage(MyTabs.Handle, WM_SETREDRAW, True, 0)

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opportunity version of the refresh. It handles products, contacts, groups, activities,
    ''' histories, notes and library tabs, custom sub-entity tabs and opportunity query tabs.
    ''' </summary>
    Private Sub HostApplication_CurrentOpportunityChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try

            Select Case ProductMode
                Case GallanexEnumorators.ProductMode.Disabled, GallanexEnumorators.ProductMode.MenuMissing
                    Exit Sub
                Case Else

            End Select

            If HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then Exit Sub
            If dtTabsTableOpportunities Is Nothing Then Exit Sub
            Dim CurrentTabName As String = String.Empty
            Dim MyTabs As Windows.Forms.TabControl = ACTAPPFunctions.FindControl("Tabs", HostApplication.CurrentView)

            If Not MyTabs Is Nothing Then

                MyTabs.SuspendLayout()
                SendMessage(MyTabs.Handle, WM_SETREDRAW, False, 0)


                Try
                    For Each CurrentTab As TabPage In MyTabs.TabPages

                        If CurrentTab.Text.Contains("(") And CurrentTab.Text.Contains(")") Then
                            CurrentTab.Text = CurrentTab.Text.Substring(0, CurrentTab.Text.IndexOf("(") - 1).Trim & "    "
                        End If

                        If Not MyTabs.ImageList Is ImageList1 Then MyTabs.ImageList = ImageList1

                        Select Case CurrentTab.Name
                            Case "productsTab"
                                If GetCheckTabStatus(dtTabsTableOpportunities, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim intCount As Integer
                                    ' Counts the products attached to the current opportunity.
                                    intCount = HostApplication.ApplicationState.CurrentOpportunity.GetProducts(Nothing).Count
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableOpportunities, CurrentTab.Name, intCount)
                                    'Update the Tab Text to include the product count
                                    If GetDisplayTotalsOptions(dtTabsTableOpportunities, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If
                            Case "contactsTab"
                                If GetCheckTabStatus(dtTabsTableOpportunities, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim intCount As Integer
                                    ' Counts the contacts linked to the opportunity.
                                    intCount = HostApplication.ApplicationState.CurrentOpportunity.GetContacts(Nothing).Count
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableOpportunities, CurrentTab.Name, intCount)
                                    'Update the Tab Text to include the contact count
                                    If GetDisplayTotalsOptions(dtTabsTableOpportunities, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If
                            Case "groupsTab"
                                If GetCheckTabStatus(dtTabsTableOpportunities, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim intCount As Integer
                                    ' Counts the groups linked to the opportunity.
                                    intCount = HostApplication.ApplicationState.CurrentOpportunity.GetGroups(Nothing).Count
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableOpportunities, CurrentTab.Name, intCount)
                                    'Update the Tab Text to include the group count
                                    If GetDisplayTotalsOptions(dtTabsTableOpportunities, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If
                            Case "activitiesTab"
                                If GetCheckTabStatus(dtTabsTableOpportunities, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim OnlyUncleared As Boolean = False
                                    OnlyUncleared = GetCheckTabOptions(dtTabsTableOpportunities, CurrentTab.Name, "ONLYUNCLEARED;")

                                    Dim colCriteria As ArrayList
                                    Dim criteria() As Act.Framework.Activities.IActivityFilterCriteria
                                    Dim index As Integer
                                    colCriteria = New ArrayList
                                    criteria = New Act.Framework.Activities.IActivityFilterCriteria(0) {}
                                    index = 0

                                    'Add critieria to filter activities to only uncleared activities 
                                    Dim intActitvityCount As Integer
                                    If OnlyUncleared = True Then
                                        Dim fldComplete As Act.Framework.Activities.ActivityFieldDescriptor
                                        fldComplete = New Act.Framework.Activities.ActivityFieldDescriptor(27)
                                        Dim compComplete As New Act.Framework.Activities.ActivityComparisonFilterCriteria(fldComplete, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 0)
                                        colCriteria.Add(compComplete)
                                        colCriteria.CopyTo(criteria)

                                        Dim fldDateExecute As Act.Framework.Activities.ActivityFieldDescriptor
                                        Dim srtCriteria As Act.Framework.Activities.ActivitySortCriteria
                                        fldDateExecute = New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.DateExecute)
                                        srtCriteria = New Act.Framework.Activities.ActivitySortCriteria(fldDateExecute, System.ComponentModel.ListSortDirection.Ascending)

                                        ' With the uncleared option, the count comes from the
                                        ' activity manager over the full small-date range.
                                        intActitvityCount = HostFramework.Activities.GetActivitiesForOpportunities(srtCriteria, criteria, HostApplication.ApplicationState.CurrentOpportunity, HostFramework.Activities.MIN_SMALL_DATE_TIME, HostFramework.Activities.MAX_SMALL_DATE_TIME, Act.Framework.Activities.FirstInstanceRestriction.AllActivities, True).Count

                                    Else
                                        ' Without the option, activities come from the opportunity
                                        ' record itself rather than from the activity manager.
                                        intActitvityCount = HostApplication.ApplicationState.CurrentOpportunity.GetActivities().Count
                                    End If

                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableOpportunities, CurrentTab.Name, intActitvityCount)
                                    'Update the Tab Text to include the activities count
                                    If GetDisplayTotalsOptions(dtTabsTableOpportunities, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intActitvityCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "historyTab"
                                If GetCheckTabStatus(dtTabsTableOpportunities, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim intCount As Integer
                                    ' Histories and notes of the current opportunity use the
                                    ' four-argument overloads.
                                    intCount = HostFramework.Histories.GetHistories(Nothing, HostApplication.ApplicationState.CurrentOpportunity, Nothing, True).Count
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableOpportunities, CurrentTab.Name, intCount)
                                    'Update the Tab Text to include the history count
                                    If GetDisplayTotalsOptions(dtTabsTableOpportunities, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "notesTab"
                                If GetCheckTabStatus(dtTabsTableOpportunities, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim intCount As Integer
                                    intCount = HostFramework.Notes.GetNotes(Nothing, HostApplication.ApplicationState.CurrentOpportunity, Nothing, False).Count
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableOpportunities, CurrentTab.Name, intCount)
                                    'Update the Tab Text to include the notes count
                                    If GetDisplayTotalsOptions(dtTabsTableOpportunities, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case "libraryTab"
                                If GetCheckTabStatus(dtTabsTableOpportunities, CurrentTab.Name, CurrentTab.Text) = True Then
                                    Dim colPrintedDocuments As Act.Framework.Histories.HistoryList
                                    colPrintedDocuments = HostFramework.Histories.GetHistories(Nothing, HostApplication.ApplicationState.CurrentOpportunity, Nothing, True)
                                    Dim intCount As Integer = 0
                                    Dim history As Act.Framework.Histories.History
                                    For Each history In colPrintedDocuments
                                        If history.HistoryType.Name = "Library Document" Then
                                            intCount = intCount + 1
                                        End If
                                    Next
                                    CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableOpportunities, CurrentTab.Name, intCount)
                                    'Update the Tab Text to include the library documents count
                                    If GetDisplayTotalsOptions(dtTabsTableOpportunities, CurrentTab.Name) = True Then
                                        CurrentTab.Text = CurrentTab.Text.Trim & " (" & intCount.ToString("N0") & ")"
                                    End If
                                Else
                                    CurrentTab.ImageKey = String.Empty
                                End If

                            Case Else
                                ' Custom Default Tab
                                If CurrentTab.Name.ToString.Contains("_GallanexCustomTab") Then
                                    If GetCheckTabStatus(dtTabsTableOpportunities, CurrentTab.Name, CurrentTab.Text) = True Then
                                        Dim MyEntityName As String
                                        MyEntityName = CurrentTab.Name.ToString.Replace("_GallanexCustomTab", "")
                                        Dim Entity = CustomSubEntity.GetEntityManager(HostFramework, MyEntityName)
                                        Dim ColEntity = Entity.GetCustomSubEntities(HostApplication.ApplicationState.CurrentOpportunity, Nothing)

                                        CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableOpportunities, CurrentTab.Name, ColEntity.Count)
                                        'Update the Tab Text to include the custom entity count
                                        If GetDisplayTotalsOptions(dtTabsTableOpportunities, CurrentTab.Name) = True Then
                                            CurrentTab.Text = CurrentTab.Text.Trim & " (" & ColEntity.Count.ToString("N0") & ")"
                                        End If
                                    Else
                                        CurrentTab.ImageKey = String.Empty
                                    End If
                                Else
                                    If GetCheckTabStatus(dtTabsTableOpportunities, CurrentTab.Name, CurrentTab.Text) = True Then
                                        Dim containsOpportunity As Integer = 0
                                        Try
                                            ' The fixed type 2 selects opportunity query files
                                            ' matching *.ORY.
                                            Dim intCountType As String = 2
                                            Dim CriteriaScope As New DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
                                            Dim strQRY As String = "*.QRY"
                                            Select Case intCountType
                                                Case 0 ' Contact queries
                                                    strQRY = "*.QRY"
                                                Case 3 ' Company queries
                                                    strQRY = "*.CRY"
                                                Case 4 ' Group queries
                                                    strQRY = "*.GRY"
                                                Case 2 ' Opportunity queries
                                                    strQRY = "*.ORY"
                                            End Select
                                            'Get Criteria Files
                                            Dim XMLfiles As FileInfo() = CriteriaScope.GetFiles(strQRY)
                                            Dim strCriteriaFilename As String = String.Empty
                                            Dim QryFilenames As String = GetTabSetting(dtTabsTableOpportunities, CurrentTab.Name, "QryFilenames")
                                            For Each XMLFile As FileInfo In XMLfiles
                                                'Load the criteria
                                                If QryFilenames.ToUpper.Contains(";" & XMLFile.Name.ToUpper) Then
                                                    Dim lookupCriteria As Act.Framework.Lookups.Criteria()
                                                    Using fileStream As New FileStream(XMLFile.FullName, FileMode.Open)
                                                        lookupCriteria = HostFramework.Lookups.LoadLookupCriteria(fileStream)
                                                    End Using
                                                    ' Each listed opportunity query is run. The tab
                                                    ' turns ON if the current opportunity is among the
                                                    ' results.
                                                    Dim lookupOpportunity As Act.Framework.Lookups.OpportunityLookup = HostFramework.Lookups.LookupOpportunitiesReplace(lookupCriteria)
                                                    If lookupOpportunity.GetOpportunities(Nothing).Contains(HostApplication.ApplicationState.CurrentOpportunity) Then
                                                        'allow the tab
                                                        containsOpportunity = 1
                                                        Exit For
                                                    End If
                                                End If
                                            Next
                                            CurrentTab.ImageKey = GetIndicatorImageKey(dtTabsTableOpportunities, CurrentTab.Name, containsOpportunity)
                                        Catch ex As Exception
                                            LogError.Write(ex, "")
                                        End Try
                                    Else
                                        CurrentTab.ImageKey = String.Empty
                                    End If
                                End If
                        End Select
                    Next
                Catch ex As Exception
                    LogError.Write(ex, "CurrentTab As TabPage")
                End Try

                MyTabs.ResumeLayout()
                SendMessage(MyTabs.Handle, WM_SETREDRAW, True, 0)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Finds the tab's row by case-insensitive name and maps its IndicatorStyle to an image key: ON
    ''' when the count is above zero, OFF for zero or below. A missing row or an unknown style gives
    ''' an empty key, which leaves the tab with no image. Style names compare case-sensitively, so
    ''' "greencircle" matches no case.
    ''' </summary>
    Private Function GetIndicatorImageKey(ByVal dtTabsTable As DataTable, ByVal tabName As String, ByVal count As Integer) As String
        Dim tmpImageKey As String
        Try
            Dim row As DataRow
            For Each row In dtTabsTable.Rows
                If row("TabName").ToString.ToUpper = tabName.ToUpper Then
                    Dim strTabIndicatorType As String = row("IndicatorStyle").ToString
                    Select Case strTabIndicatorType
                        Case "GreenCircle"
                            If count > 0 Then
                                tmpImageKey = "GreenCircle_ON.bmp"
                            Else
                                tmpImageKey = "GreenCircle_OFF.bmp"
                            End If
                        Case "YellowCircle"
                            If count > 0 Then
                                tmpImageKey = "YellowCircle_ON.bmp"
                            Else
                                tmpImageKey = "YellowCircle_OFF.bmp"
                            End If
                        Case "RedCircle"
                            If count > 0 Then
                                tmpImageKey = "RedCircle_ON.bmp"
                            Else
                                tmpImageKey = "RedCircle_OFF.bmp"
                            End If
                        Case "CheckBox"
                            If count > 0 Then
                                tmpImageKey = "CheckBox_ON.bmp"
                            Else
                                tmpImageKey = "CheckBox_OFF.bmp"
                            End If
                        ' The BlueX style uses the blue check box images.
                        Case "BlueX"
                            If count > 0 Then
                                tmpImageKey = "CheckBox_BLUE_ON.bmp"
                            Else
                                tmpImageKey = "CheckBox_BLUE_OFF.bmp"
                            End If
                        Case "PlusSign"
                            If count > 0 Then
                                tmpImageKey = "PlusSign_ON.bmp"
                            Else
                                tmpImageKey = "PlusSign_OFF.bmp"
                            End If
                        Case Else
                            tmpImageKey = String.Empty
                    End Select
                    Return tmpImageKey
                End If
            Next
            Return String.Empty
        Catch ex As Exception
            ' After a logged error the function ends without a Return statement and so gives
            ' Nothing.
            LogError.Write(ex, "GetIndicatorImageKey")
        End Try
    End Function

    ''' <summary>
    ''' Returns the row's IndicatorTotals, reading a null value as False. A tab with no row also
    ''' gives False, so no count is shown for it.
    ''' </summary>
    Private Function GetDisplayTotalsOptions(ByVal dtTabsTable As DataTable, ByVal tabName As String) As Boolean
        Try
            Dim row As DataRow
            For Each row In dtTabsTable.Rows
                If row("TabName").ToString.ToUpper = tabName.ToUpper Then
                    If row("IndicatorTotals") Is DBNull.Value Then
                        Return False
                    Else
                        Return row("IndicatorTotals")
                    End If
                End If
            Next
            Return False
        Catch ex As Exception
            LogError.Write(ex, "CheckTabOptions")
        End Try
    End Function

    ''' <summary>
    ''' Returns any column of the tab's row as a string. A null value gives an empty string, and so
    ''' does a tab with no row.
    ''' </summary>
    Private Function GetTabSetting(ByVal dtTabsTable As DataTable, ByVal tabName As String, ByVal SettingName As String) As String
        Try
            Dim row As DataRow
            For Each row In dtTabsTable.Rows
                If row("TabName").ToString.ToUpper = tabName.ToUpper Then
                    Return row(SettingName).ToString
                End If
            Next
            Return String.Empty
        Catch ex As Exception
            LogError.Write(ex, "GetTabSetting")
        End Try
    End Function

    ''' <summary>
    ''' True when the tab's Options text contains the flag, using a case-sensitive substring test;
    ''' Options "ONLYOPEN;ONLYUNCLEARED;" contains both flags.
    ''' </summary>
    Private Function GetCheckTabOptions(ByVal dtTabsTable As DataTable, ByVal tabName As String, ByVal OptionName As String) As Boolean
        Try
            Dim row As DataRow
            For Each row In dtTabsTable.Rows
                If row("TabName").ToString.ToUpper = tabName.ToUpper Then
                    Return row("Options").ToString.Contains(OptionName)
                End If
            Next
            Return False
        Catch ex As Exception
            LogError.Write(ex, "CheckTabOptions")
        End Try
    End Function

    ''' <summary>
    ''' Returns the tab's Status. A tab name not yet in the table gets a new enabled row with the
    ''' green circle style and empty settings, added in memory only. New tabs therefore show
    ''' indicators by default until the settings change.
    ''' </summary>
    Private Function GetCheckTabStatus(ByVal dtTabsTable As DataTable, ByVal tabName As String, ByVal DisplayName As String) As Boolean
        Try
            If dtTabsTable Is Nothing Then HostApplication_ViewLoaded(Nothing, Nothing)
            Dim row As DataRow
            For Each row In dtTabsTable.Rows
                If row("TabName").ToString.ToUpper = tabName.ToUpper Then
                    ' CBool converts the stored Status. A null Status makes CBool throw; the error
                    ' is logged and the function gives False.
                    Return CBool(row("Status"))
                End If
            Next

            'TabName does not exist in dtTabsTable so create it with default settings
            row = dtTabsTable.NewRow
            row("TabName") = tabName
            row("DisplayName") = DisplayName
            row("Status") = True
            row("Options") = String.Empty
            row("IndicatorStyle") = "GreenCircle"
            row("IndicatorTotals") = False
            row("Column") = String.Empty                               ' C=Contact, O=Opportunity, G=Group
            row("Comparison") = String.Empty                           ' =, <>, >=, <=, CONTAINS, STARTS WITH, ENDS WITH, NOT CONTAINS, NOT START WITH, NOT END WITH, EMPTY, NOT EMPTY, LINKED FIELD, IS FROM GROUP
            row("QryFilenames") = String.Empty                         ' list of query that should be loaded when deciding to display or not using (;filename1;filename2;filename3;)
            row("Type") = String.Empty                                 ' N=Number, A=Alpha, L=Logic, D=Date, R=Range, V=Values
            row("Value1") = String.Empty                               ' value 1 for comparison
            row("Value2") = String.Empty                               ' value 2 for comparison
            ' The new row is found at once by the other helpers, which look it up by name later in
            ' the same pass.
            dtTabsTable.Rows.Add(row)
            Return True
        Catch ex As Exception
            LogError.Write(ex, "CheckTabStatus")
        End Try
    End Function

    ''' <summary>
    ''' Depth-first search by case-insensitive name. Each child is tested and then searched in turn
    ''' before its next sibling, so the first match in that order wins. Returns Nothing when no
    ''' control matches.
    ''' </summary>
    Private Function FindControl(ByVal ControlName As String, ByVal CurrentControl As Windows.Forms.Control) As Windows.Forms.Control
        Dim found As Windows.Forms.Control
        Try
            For Each ctrl As Windows.Forms.Control In CurrentControl.Controls
                If ctrl.Name.ToUpper = ControlName.ToUpper() Then
                    Return ctrl
                Else
                    found = FindControl(ControlName, ctrl)
                    If Not found Is Nothing Then
                        Return found
                    End If
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Loads a bitmap embedded in this assembly under the namespace prefix plus the file name and
    ''' makes its magenta pixels transparent. Returns Nothing when no such resource exists.
    ''' </summary>
    Private Function GetEmbeddedBitmapTransparent(ByVal strName As String) As Bitmap
        Try
            Dim tmp_Bitmap As String = String.Empty
            tmp_Bitmap = "Gallanex.Custom.TabIndicators." & strName
            If Not ((System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(tmp_Bitmap)) Is Nothing) Then
                Dim imgBitmap As New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(tmp_Bitmap))
                ' Magenta here is ARGB 255, 255, 0, 255, the same colour as the image list's
                ' Fuchsia transparency.
                imgBitmap.MakeTransparent(Color.FromArgb(255, 255, 0, 255))
                Return imgBitmap
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return Nothing
    End Function

#End Region

#Region "Helper functions for TabIndicators.dic, to store IDW file where current Tab Indicators is"

    ''' <summary>
    ''' Name-to-value store used by the helpers below. It lives as long as the plugin instance.
    ''' </summary>
    Dim dicVariables As New Dictionary(Of String, String)

    ''' <summary>
    ''' Removes the key if it is present; a missing key does nothing. The value argument is not
    ''' read.
    ''' </summary>
    Private Sub removeVariableValue(ByVal key As String, ByVal value As String)
        Try
            If dicVariables.ContainsKey(key) Then
                dicVariables.Remove(key)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds the key or overwrites its value, so a key never appears twice.
    ''' </summary>
    Private Sub addVariableValue(ByVal key As String, ByVal value As String)
        Try
            If dicVariables.ContainsKey(key) Then
                dicVariables(key) = value
            Else
                dicVariables.Add(key, value)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the stored value, or an empty string when the key is absent.
    ''' </summary>
    Private Function getVariableValue(ByVal key As String) As String
        Try
            If dicVariables.ContainsKey(key) Then
                Return dicVariables(key)
            Else
                Return String.Empty
            End If
        Catch ex As Exception
        End Try
        Return String.Empty
    End Function

#End Region

End Class
