' Adds a font-enlarging layer to the host application's Windows Forms UI and keeps per-user
' splitter positions between sessions. OnLoad saves the host references, creates a standalone
' preferences store and installs a window hook; AfterLogon then works out the session type and
' registration data folder, adds a Tools menu item that opens the settings dialog, and subscribes
' to view, layout and explorer-bar paint events. Window activation sends each form through
' SetFontLayout, and view loads restore saved splitter positions and tab fonts, while the
' splitter-moved handlers write positions back. Three fonts are built lazily from Preferences,
' cached in fields and written back when set, so Preferences must exist before any font property
' is read. BeforeLogoff removes the menu item, the hook and the view and layout subscriptions, and
' the next AfterLogon adds them again.
Imports Act.UI
Imports Act.UI.Core
Imports Act.Framework
Imports Act.UI.LayoutDesigner
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinExplorerBar
Imports Gallanex.Custom.DPIFixerHooks
Imports System.Management

''' <summary>
''' The host calls OnLoad on the instance it creates; every other member runs from handlers
''' registered there or after logon, and they all share HostApplication, Preferences and the cached
''' font fields.
''' </summary>
Public Class DPIFixer
    Implements IPlugin

    ''' <summary>
    ''' Both references are Nothing until OnLoad runs; every handler depends on HostApplication
    ''' being set.
    ''' </summary>
    Friend HostApplication As ActApplication
    Friend HostFramework As ActFramework

    ''' <summary>
    ''' GetRegistrationMode's result is assigned straight to a field of this type, so its values
    ''' must line up with these numbers; the negative values mark the states that are not usable.
    ''' </summary>
    Public Enum ProductModes
        DemoMode = 0
        Registered = 1
        Expired = -1
        Unregistered = -2
    End Enum

    ''' <summary>
    ''' Worked out from the SessionName environment variable in HostApplicationAfterLogon; it
    ''' decides which folder holds registration data.
    ''' </summary>
    Public Enum SessionTypes
        Unknown = -1
        PC = 0
        TerminalServer = 1
        Citrix = 2
    End Enum

    ''' <summary>
    ''' Shared, so it holds one value for the whole process; each logon sets it again.
    ''' </summary>
    Private Shared SessionType As SessionTypes = SessionTypes.PC

    Private ProductMode As ProductModes = ProductModes.DemoMode ' Default to demo mode until registration confirmed.

    ''' <summary>
    ''' Supplies FileNamePlugin for the per-plugin folder paths and Product for the menu caption.
    ''' </summary>
    Friend Shared AssemblyInfo As New AssemblyInfo

    ''' <summary>
    ''' GetParentControlURN cuts this at the last slash, giving ".../application/menu/tools", and
    ''' the button is added under that parent control.
    ''' </summary>
    Public Const ACT_URN_Name As String = "act-ui://com.act/application/menu/tools/ACTSDKDPIExample"

    Public Shared ActActiveForm As System.Windows.Forms.Form

    ''' <summary>
    ''' Created and installed once in OnLoad; the flag records that BeforeLogoff uninstalled it, so
    ''' AfterLogon calls Install again only after a logoff.
    ''' </summary>
    Private ACTHooks As HookForms.LocalACTHook
    Private ACTHooksUninstalled As Boolean = False
    ''' <summary>
    ''' A string key/value store in which String.Empty means "not set"; every font, splitter and
    ''' feature-switch lookup goes through it.
    ''' </summary>
    Private Preferences As Preferences_StandAlone

    ''' <summary>
    ''' Nothing means "not built yet"; the property getters fill these on first read and the setters
    ''' replace them.
    ''' </summary>
    Private _FontDPILayout As System.Drawing.Font = Nothing
    Private _FontDPIToolbar As System.Drawing.Font = Nothing
    Private _FontDPITabPage As System.Drawing.Font = Nothing
    ''' <summary>
    ''' Used both as the default written to Preferences and as the fallback when a stored font can't
    ''' be built.
    ''' </summary>
    Private DefaultFontName As String = "Tahoma"

    ''' <summary>
    ''' On first read, any missing family or size key is written with its default, and then a
    ''' Regular font is built in pixel units. For example, stored "Tahoma" and "12" give a 12-pixel
    ''' Tahoma. If any step throws, such as a size like "abc" that Convert.ToSingle rejects, the
    ''' getter caches a 12-pixel default and leaves the stored values as they were.
    ''' </summary>
    Friend Property FontDPILayout() As System.Drawing.Font
        Get
            If _FontDPILayout Is Nothing Then
                Try
                    If Preferences.GetValue("Layout.Font.FontFamily") = String.Empty Then Preferences.SetValue("Layout.Font.FontFamily", DefaultFontName)
                    If Preferences.GetValue("Layout.Font.Size") = String.Empty Then Preferences.SetValue("Layout.Font.Size", "12")
                    ' Size is read as pixels, so the result does not grow with the system DPI
                    ' setting; the user picks the pixel size in the settings dialog.
                    _FontDPILayout = New System.Drawing.Font(Preferences.GetValue("Layout.Font.FontFamily"), Convert.ToSingle(Preferences.GetValue("Layout.Font.Size")), FontStyle.Regular, GraphicsUnit.Pixel, 0)
                Catch ex As Exception
                    _FontDPILayout = New System.Drawing.Font(DefaultFontName, Convert.ToSingle(12), FontStyle.Regular, GraphicsUnit.Pixel, 0)
                End Try
            End If
            Return _FontDPILayout
        End Get
        Set(ByVal Value As System.Drawing.Font)

            ' The cache is replaced first, so later reads return this exact object. Size is stored
            ' in the font's own unit, but the getter always rebuilds in pixels, so a value stored
            ' here is read back as pixels in the next session.
            _FontDPILayout = Value
            Preferences.SetValue("Layout.Font.FontFamily", _FontDPILayout.FontFamily.Name)
            Preferences.SetValue("Layout.Font.Size", _FontDPILayout.Size)
        End Set
    End Property

    ''' <summary>
    ''' Uses the same lazy-default pattern as FontDPILayout, under the "Toolbar.Font.*" keys, with
    ''' the same 12-pixel fallback.
    ''' </summary>
    Friend Property FontDPIToolbar() As System.Drawing.Font
        Get
            If _FontDPIToolbar Is Nothing Then
                Try
                    If Preferences.GetValue("Toolbar.Font.FontFamily") = String.Empty Then Preferences.SetValue("Toolbar.Font.FontFamily", DefaultFontName)
                    If Preferences.GetValue("Toolbar.Font.Size") = String.Empty Then Preferences.SetValue("Toolbar.Font.Size", "12")
                    _FontDPIToolbar = New System.Drawing.Font(Preferences.GetValue("Toolbar.Font.FontFamily"), Convert.ToSingle(Preferences.GetValue("Toolbar.Font.Size")), FontStyle.Regular, GraphicsUnit.Pixel, 0)
                Catch ex As Exception
                    _FontDPIToolbar = New System.Drawing.Font(DefaultFontName, Convert.ToSingle(12), FontStyle.Regular, GraphicsUnit.Pixel, 0)
                End Try
            End If
            Return _FontDPIToolbar
        End Get
        Set(ByVal Value As System.Drawing.Font)
            _FontDPIToolbar = Value
            Preferences.SetValue("Toolbar.Font.FontFamily", _FontDPIToolbar.FontFamily.Name)
            Preferences.SetValue("Toolbar.Font.Size", _FontDPIToolbar.Size)

        End Set
    End Property

    ''' <summary>
    ''' Uses the same lazy-default pattern as FontDPILayout, under the "TabPage.Font.*" keys; it
    ''' feeds the tab control and the ToolStrips when the tab-page font switch is on.
    ''' </summary>
    Friend Property FontDPITabPage() As System.Drawing.Font
        Get
            If _FontDPITabPage Is Nothing Then
                Try
                    If Preferences.GetValue("TabPage.Font.FontFamily") = String.Empty Then Preferences.SetValue("TabPage.Font.FontFamily", DefaultFontName)
                    If Preferences.GetValue("TabPage.Font.Size") = String.Empty Then Preferences.SetValue("TabPage.Font.Size", "12")
                    _FontDPITabPage = New System.Drawing.Font(Preferences.GetValue("TabPage.Font.FontFamily"), Convert.ToSingle(Preferences.GetValue("TabPage.Font.Size")), FontStyle.Regular, GraphicsUnit.Pixel, 0)
                Catch ex As Exception
                    _FontDPITabPage = New System.Drawing.Font(DefaultFontName, Convert.ToSingle(12), FontStyle.Regular, GraphicsUnit.Pixel, 0)
                End Try
            End If
            Return _FontDPITabPage
        End Get
        Set(ByVal Value As System.Drawing.Font)
            _FontDPITabPage = Value
            Preferences.SetValue("TabPage.Font.FontFamily", _FontDPITabPage.FontFamily.Name)
            Preferences.SetValue("TabPage.Font.Size", _FontDPITabPage.Size)

        End Set
    End Property


    ''' <summary>
    ''' Found by name after logon; its Paint event is wired with AddHandler, and the handler unhooks
    ''' itself on first paint.
    ''' </summary>
    Friend WithEvents UltraExplorerBar As UltraExplorerBar

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42106 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?

    ''' <summary>
    ''' Preferences is created before any handler is attached, because every handler that reads a
    ''' font property depends on it. Errors are shown in a message box rather than passed back to
    ''' the host.
    ''' </summary>
    Friend Sub OnLoad(ByVal App As ActApplication) Implements IPlugin.OnLoad
        Try
            'Need to set a reference to your ActApplication object
            HostApplication = App
            'Need to set a reference to your ActFramework object
            HostFramework = App.ActFramework

            ' Settings live in a per-user folder under My Documents, kept apart from the
            ' registration data folders used after logon.
            Preferences = New Preferences_StandAlone(System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Computing\Gallanex.Custom.DPIFixer")

            ' The registration and UI setup wait for AfterLogon because they need the logged-on
            ' user's contact record and the loaded explorer.
            AddHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
            AddHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff

            ' Install runs before the window events are attached, so any window event raised in
            ' between is not handled.
            ACTHooks = New HookForms.LocalACTHook
            ACTHooks.Install()
            AddHandler ACTHooks.WindowCreated, AddressOf ACTWindowCreated

            AddHandler ACTHooks.WindowDestroyed, AddressOf ACTWindowDestroyed
            AddHandler ACTHooks.WindowActivated, AddressOf ACTWindowActivated
            AddHandler ACTHooks.WindowSetFocus, AddressOf ACTWindowSetFocus
        Catch ex As Exception
            MessageBox.Show("OnLoad:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Left empty; the per-session cleanup happens in HostApplicationBeforeLogoff instead.
    ''' </summary>
    Public Sub OnUnLoad() Implements IPlugin.OnUnLoad

    End Sub

    ''' <summary>
    ''' Returns the per-user local application data folder for this plugin, ending in a backslash;
    ''' if building the path throws, it shows the error and returns String.Empty.
    ''' </summary>
    Friend Function GetRegTrialMarkerNameAndPath() As String
        Try
            Dim regTrialMarkerNameAndPath As String = String.Empty
            regTrialMarkerNameAndPath = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Gallanex Computing\" & AssemblyInfo.FileNamePlugin & "\"

            Return regTrialMarkerNameAndPath

        Catch ex As Exception
            MessageBox.Show("GetRegTrialMarkerNameAndPath " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return String.Empty
    End Function


    ''' <summary>
    ''' Uses two independent Try blocks, so a failure in registration or session detection still
    ''' lets the hook, menu and event wiring run.
    ''' </summary>
    Private Sub HostApplicationAfterLogon(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            Dim RegistrationKey As String = "DCUTDPI"
            Dim ProductName As String = "DPI Fixer"
            Dim RegistrationFilename As String = "dcdpi5.drv"
            Dim ProductDescription As String = "Fixes ACT interface when system font sizes are laregr then 100%"
            Dim WebSite As String = "http://www.Gallanex.example"
            Dim RegDataPath As String = String.Empty
            Dim RegTrialMarkerNameAndPath As String = String.Empty

            ' Starting path from Registration; the session checks below may replace it.
            RegDataPath = Registration.GetRegistrationDataPath(AssemblyInfo.FileNamePlugin)
            RegTrialMarkerNameAndPath = GetRegTrialMarkerNameAndPath()
            'Setup Session type
            Try
                ' Typical values are "Console", "RDP-Tcp#n" and "ICA-...", which are uppercased
                ' and sorted by their first three characters. A value shorter than three
                ' characters makes Substring throw, and that goes to the catch below.
                If Not Environment.GetEnvironmentVariable("SessionName") Is Nothing Then
                    Select Case Environment.GetEnvironmentVariable("SessionName").ToUpper.Substring(0, 3)
                        Case "ICA"
                            SessionType = SessionTypes.Citrix
                        Case "RDP"
                            Try
                                ' Over RDP, a server OS counts as TerminalServer and a client OS
                                ' as PC, and both switch to the machine-wide CommonApplicationData
                                ' folder. If the OS check throws, the session becomes
                                ' TerminalServer and the path is left unchanged.
                                If OSInfo.GetIsOSServer Then
                                    SessionType = SessionTypes.TerminalServer
                                    RegDataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Computing\" & AssemblyInfo.FileNamePlugin & "\"
                                Else
                                    SessionType = SessionTypes.PC
                                    RegDataPath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Computing\" & AssemblyInfo.FileNamePlugin & "\"
                                End If
                            Catch ex As Exception
                                SessionType = SessionTypes.TerminalServer
                            End Try
                        Case "CON"
                            SessionType = SessionTypes.PC
                        Case Else 'Just in case
                            SessionType = SessionTypes.PC
                    End Select
                Else 'We have no session, so this is a PC
                    SessionType = SessionTypes.PC
                End If
            Catch ex As Exception
                ' Fallback when reading or parsing SessionName fails: the OS type alone decides
                ' the session type.
                If OSInfo.GetIsOSServer Then SessionType = SessionTypes.TerminalServer Else SessionType = SessionTypes.PC
                MessageBox.Show("GetEnvironmentVariable:SessionName " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            'Set registration data folder for PC and TS
            If SessionType <> SessionTypes.PC Then
                ' Every non-PC session ends up in the per-user roaming folder, replacing the
                ' common path set for RDP on a server. RDP to a client OS stays PC and keeps the
                ' common path, while Console and unrecognised sessions keep the path from
                ' Registration.
                RegDataPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Gallanex Computing\" & AssemblyInfo.FileNamePlugin & "\"
            End If

            ' Takes the current user's contact record, which exists only after logon; this is why
            ' the call is made here and not in OnLoad.
            Dim CurrentRegistration As New Registration(HostFramework.Contacts.GetMyRecord, Nothing, Nothing, RegistrationKey, AssemblyInfo.FileVersion, ProductName, AssemblyInfo.FileNamePlugin, RegistrationFilename, ProductDescription, WebSite, False, False, RegDataPath, RegTrialMarkerNameAndPath)

            ' GetRegistrationMode is called only when no trial is registered, but the next
            ' statement sets Registered on every path that reaches it.
            If Not CurrentRegistration.isTrialRegistered Then
                ProductMode = CurrentRegistration.GetRegistrationMode(HostApplication, True)
            End If
            ProductMode = ProductModes.Registered


        Catch ex As Exception
            MessageBox.Show("AfterLogon:GetEnvironmentVariable " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Try
            ' The hook is removed at logoff, so a later logon in the same session installs it again.
            If ACTHooksUninstalled Then
                ' Puts back the hook that BeforeLogoff removed and clears the flag, so the next
                ' logoff can uninstall it again.
                ACTHooks.Install()
                ACTHooksUninstalled = False
            End If

            ' Position 0 appends the item at the end of the Tools submenu, and choosing it calls
            ' OpenAbout. AddMenuItem removes any existing item with the same URN first.
            AddMenuItem(ACT_URN_Name, AssemblyInfo.Product & "...", AddressOf OpenAbout, HostApplication, 0, True, Nothing)

            ' BeforeLogoff removes each of these, so every logon leaves exactly one subscription
            ' per event.
            AddHandler HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged
            AddHandler HostApplication.ViewLoaded, AddressOf HostApplication_ViewLoaded
            AddHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
            AddHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
            AddHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
            AddHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading

            'Look for the UltraExplorerBar
            UltraExplorerBar = CType(FindControl("ultraExplorerBar1", HostApplication), UltraExplorerBar)
            ' The lookup is a case-insensitive, depth-first search of the whole main window; if no
            ' control has that name, no Paint handler is attached and the explorer bar fonts stay
            ' as they are.
            If Not UltraExplorerBar Is Nothing Then
                AddHandler UltraExplorerBar.Paint, AddressOf UltraExplorerBar_Paint
            End If

        Catch ex As Exception
            MessageBox.Show("HostApplicationAfterLogon:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Undoes HostApplicationAfterLogon in reverse: the menu command, the window hook and the view
    ''' and layout subscriptions. Setting the flag makes the next logon reinstall the hook.
    ''' </summary>
    Private Sub HostApplicationBeforeLogoff(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            RemoveMenuItem(ACT_URN_Name, HostApplication)

            ACTHooks.Uninstall()
            ACTHooksUninstalled = True

            RemoveHandler HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged
            RemoveHandler HostApplication.ViewLoaded, AddressOf HostApplication_ViewLoaded

            RemoveHandler HostApplication.ApplicationState.LayoutChanged, AddressOf ACTAppState_LayoutChanged
            RemoveHandler HostApplication.ApplicationState.LayoutChanging, AddressOf ACTAppState_LayoutChanging
            RemoveHandler HostApplication.ApplicationState.LayoutLoaded, AddressOf ACTAppState_LayoutLoaded
            RemoveHandler HostApplication.ApplicationState.LayoutLoading, AddressOf ACTAppState_LayoutLoading
        Catch ex As Exception
            MessageBox.Show("HostApplicationBeforeLogoff:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Queries WMI's Win32_Processor class and keeps the ProcessorId of the last row returned, so
    ''' with several processors the last one wins. No rows gives String.Empty, and any exception,
    ''' including a missing property whose ToString fails, returns the fixed literal instead.
    ''' </summary>
    Public Shared Function GetProcessorId() As String

        Dim processorId As String = String.Empty

        Try
            Dim query As New SelectQuery("Win32_processor")
            Dim search As New ManagementObjectSearcher(query)
            Dim info As ManagementObject
            For Each info In search.Get()
                processorId = info("processorId").ToString()
            Next
        Catch ex As Exception
            Return "BFEBFBFF00000F47" 'Processor ID for dev PC
        End Try

        Return processorId

    End Function

    ''' <summary>
    ''' Subscribed in OnLoad but does nothing; forms are changed only when they are activated.
    ''' </summary>
    Private Sub ACTWindowCreated(ByVal sender As Object, ByVal e As HookForms.ACTEventArgs)

    End Sub

    ''' <summary>
    ''' Subscribed in OnLoad but does nothing.
    ''' </summary>
    Private Sub ACTWindowDestroyed(ByVal sender As Object, ByVal e As HookForms.ACTEventArgs)

    End Sub

    ''' <summary>
    ''' Turns the hooked native handle into a Windows Forms control; windows with no managed control
    ''' behind them give Nothing and are left alone. Holding Ctrl+Alt during activation skips all
    ''' changes. The branches are tested in order: the plugin's own dialogs and the authentication
    ''' form are left as they are, the login status form is resized and labelled, AssociationDialog
    ''' gets child fonts only, and every other form is rescaled and refonted.
    ''' </summary>
    Private Sub ACTWindowActivated(ByVal sender As Object, ByVal e As HookForms.ACTEventArgs)
        Dim ctlACTForm As Object

        Try
            ctlACTForm = Control.FromHandle(e.Handle)

            Debug.WriteLine("ACTWindowActivated " & Convert.ToString(ctlACTForm))

            ' With both keys held down the window keeps its original look, which lets a user see a
            ' form without the plugin's font changes.
            If My.Computer.Keyboard.CtrlKeyDown And My.Computer.Keyboard.AltKeyDown Then Exit Sub

            If Not ctlACTForm Is Nothing Then
                If ctlACTForm.ToString.Substring(0, 21) <> "Act.UI.ActApplication" Then
                End If

                If TypeOf ctlACTForm Is System.Windows.Forms.Form Then
                    ' The first matching branch wins, so specific forms must be tested before the
                    ' final Else that refonts everything.
                    If TypeOf ctlACTForm Is frmAboutBox Then

                    ElseIf TypeOf ctlACTForm Is frmNagRegistration Then

                        'These are the forms that I want to keep at their max size and not shrink
                    ElseIf ctlACTForm.ToString().StartsWith("Act.UI.Database.AuthenticationForm") Then

                    ElseIf TypeOf ctlACTForm Is Act.UI.LoginStatus.LoginStatusForm Then
                        ' Fixed pixel sizes: the form becomes 472 by 340, the label sits at
                        ' (30,150) and the progress bar and its label move to y 200 and y 225. If
                        ' either progress control can't be found, FindControl returns Nothing, and
                        ' the resulting exception is shown by the catch below.
                        Dim colorForm As Form = CType(ctlACTForm, Form)

                        ' Width,height
                        colorForm.Size = New Size(472, 340)
                        ' Type a Label
                        Dim label0 As New Label
                        label0.Text = "Gallanex DPI Fixer installed."
                        label0.Location = New Point(30, 150)

                        ' Display the label
                        colorForm.Controls.Add(label0)
                        label0.BackColor = Color.White
                        label0.ForeColor = Color.DarkGreen
                        label0.AutoSize = True
                        label0.Visible = True
                        label0.BringToFront()

                        Dim ctlProgress As Control
                        ctlProgress = FindControl("OverallProgressBar", colorForm)
                        ctlProgress.Location = New Point(30, 200)
                        ctlProgress = FindControl("overallProgressLabel", colorForm)
                        ctlProgress.Location = New Point(30, 225)

                    ElseIf ctlACTForm.name = "AssociationDialog" Then 'AssociationDialog
                        'We don't want to enlarge the font of this form, it loads weird
                        SetFontLayout(CType(ctlACTForm, Form))

                    Else ' Make everything else consistant
                        ' With AutoScaleMode set to Font, assigning a new Font to the form lets
                        ' Windows Forms rescale its layout in proportion to the change, and
                        ' AutoSize lets the form grow to fit the larger controls.
                        CType(ctlACTForm, Form).AutoScaleMode = Windows.Forms.AutoScaleMode.Font
                        CType(ctlACTForm, Form).AutoSize = True

                        ' The form font is set first, and then every child is set explicitly,
                        ' which also covers children that do not inherit their parent's font.
                        CType(ctlACTForm, Form).Font = FontDPILayout
                        SetFontLayout(CType(ctlACTForm, Form))
                    End If
                End If
            End If

        Catch ex As Exception
            Debug.WriteLine("ACTWindowActivated " & ex.ToString)
            MessageBox.Show("ACTWindowActivated error : " & ex.Message, "DPI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ACTWindowSetFocus(ByVal sender As Object, ByVal e As HookForms.ACTEventArgs)
    End Sub

    ''' <summary>
    ''' Walks the control tree depth-first. A ToolStrip gets the tab-page font, and each of its
    ''' items gets the toolbar font, only when "TabPageFont.Enabled" is exactly "TRUE"
    ''' (case-sensitive); otherwise it keeps its font. Every other control gets the layout font. The
    ''' loop runs only when ctr has children, so the HasChildren test is always true inside it and
    ''' every child is recursed into, with leaves looping zero times.
    ''' </summary>
    Private Sub SetFontLayout(ByVal ctr As Control)
        Try
            If Not ctr Is Nothing Then
                For Each ctl As Control In ctr.Controls
                    If TypeOf ctl Is ToolStrip Then
                        If Preferences.GetValue("TabPageFont.Enabled") = "TRUE" Then
                            ctl.Font = FontDPITabPage
                            ctl.Invalidate()

                            For Each TSI As ToolStripItem In CType(ctl, ToolStrip).Items

                                TSI.Font = FontDPIToolbar
                                TSI.Invalidate()
                            Next

                        End If
                    Else
                        ctl.Font = FontDPILayout
                        ctl.Invalidate()
                    End If

                    If ctr.HasChildren Then
                        SetFontLayout(ctl)
                    End If

                    If ctl.Name = "usrViewGeneric" Then
                        Dim Dummy As String = ""
                    End If
                Next
            End If

            ' A Nothing argument skips the loop but still reaches this call, which throws and is
            ' reported by the catch.
            ctr.Invalidate()
        Catch ex As Exception
            MessageBox.Show("SetFontLayout error : " & ex.Message, "DPI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Has an empty body, so the per-page call in HostApplication_ViewLoaded changes nothing beyond
    ''' the page's own Font.
    ''' </summary>
    Private Sub SetFontTabPage(ByVal ctr As Control)
    End Sub

    ''' <summary>
    ''' Recurses like SetFontLayout but only touches controls named "filterPanel" (case-sensitive)
    ''' and ToolStrips, giving each the toolbar font and a fixed height of 28 pixels; a control that
    ''' matches both just gets the same values twice.
    ''' </summary>
    Private Sub SetFontToolbar(ByVal ctr As Control)
        Try
            If Not ctr Is Nothing Then
                For Each ctl As Control In ctr.Controls
                    If ctl.Name = "filterPanel" Then

                        ctl.Font = FontDPIToolbar
                        ctl.Height = 28

                    End If

                    If TypeOf ctl Is ToolStrip Then
                        ctl.Font = FontDPIToolbar
                        ctl.Height = 28

                    End If

                    If ctr.HasChildren Then
                        SetFontToolbar(ctl)
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show("SetFontToolbar error : " & ex.Message, "DPI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the current fonts and Preferences to the dialog. On OK, it stores the returned fonts
    ''' through the property setters, which persist them, and then re-runs the view-load handler to
    ''' apply them at once. Passing Nothing for both arguments works because that handler reads only
    ''' HostApplication state.
    ''' </summary>
    Public Sub OpenAbout()
        Try
            Dim AboutBox As New frmAboutBox(HostApplication, HostFramework, FontDPILayout, FontDPIToolbar, FontDPITabPage, Preferences)
            Dim dr As DialogResult = AboutBox.ShowDialog(HostApplication)
            If dr = Windows.Forms.DialogResult.OK Then
                FontDPILayout = AboutBox.GetFontDPILayout
                FontDPIToolbar = AboutBox.GetFontDPIToolbar
                FontDPITabPage = AboutBox.GetFontDPITabPage
                HostApplication_ViewLoaded(Nothing, Nothing)
            End If
        Catch ex As Exception
            MessageBox.Show("OpenAbout:" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns quietly when there is no "Connected Menus" command bar. An existing item with the
    ''' same URN is removed first, so calling this again after a later logon does not add a
    ''' duplicate. The URN is registered with the handler before the button is added. A parent with
    ''' exactly one sub-item forces a separator, and Position 0 appends the item, while any other
    ''' value inserts at that index. Errors are wrapped and rethrown to the caller's catch.
    ''' </summary>
    Private Sub AddMenuItem(ByVal urn As String, ByVal MenuText As String, ByVal Handler As CommandHandler, ByVal ACTAPP As ActApplication, ByVal Position As Integer, ByVal HasSeperator As Boolean, ByVal ico As System.Drawing.Icon)
        Dim comBut As CommandBarButton
        Dim cCon As CommandBarControl
        If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Exit Sub
        If MenuItemExists(urn, ACTAPP) = True Then
            'Menu item already exists. Remove it
            RemoveMenuItem(urn, ACTAPP)
        End If
        Try
            ' The parent is looked up by the URN with its last segment removed; for ACT_URN_Name
            ' that is ".../application/menu/tools".
            cCon = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(GetParentControlURN(urn))
            comBut = New CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)
            ACTAPP.RegisterCommand(urn, Handler)
            If Not ico Is Nothing Then
                comBut.Icon = ico
                comBut.DisplayStyle = CommandBarControl.ItemDisplayStyle.IconAndText
            Else
                comBut.DisplayStyle = CommandBarControl.ItemDisplayStyle.TextOnly
            End If
            If Not cCon Is Nothing Then
                If cCon.SubItems.Length = 1 Then
                    comBut.HasSeparator = True
                Else
                    comBut.HasSeparator = HasSeperator
                End If
                If Position = 0 Then
                    cCon.AddSubItem(comBut)
                Else
                    cCon.AddSubItem(comBut, Position)
                End If
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:AddMenuItem:2", ex)
        End Try
    End Sub


    ''' <summary>
    ''' When the command bar is missing, Exit Function returns the Boolean default, False, so
    ''' callers treat the item as absent.
    ''' </summary>
    Private Function MenuItemExists(ByVal urn As String, ByVal ACTAPP As ActApplication) As Boolean
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then
                Exit Function
            Else
                If ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn) Is Nothing Then
                    Return False
                Else
                    Return True
                End If
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:MenuItemExists", ex)
        End Try
    End Function

    ''' <summary>
    ''' Revokes the command before removing the button, so the URN no longer runs the handler even
    ''' if the button lookup finds nothing. URNs with the nine-character prefix tested below,
    ''' matched case-insensitively, have it removed before the parent is worked out. URNs shorter
    ''' than nine characters make Substring throw, and the error is wrapped and rethrown.
    ''' </summary>
    Private Sub RemoveMenuItem(ByVal urn As String, ByVal ACTAPP As ActApplication)
        Dim cbc As CommandBarControl
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Exit Sub
            ACTAPP.RevokeCommand(urn)
            cbc = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(urn)
            If Not cbc Is Nothing Then
                If urn.Substring(0, 9).ToUpper = "GALLANEX:" Then
                    ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(GetParentControlURN(urn.Substring(9))).RemoveSubItem(cbc)
                Else
                    ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection.Item(GetParentControlURN(urn)).RemoveSubItem(cbc)
                End If

            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:RemoveMenuItem", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns everything before the last "/". A URN with no slash makes LastIndexOf return -1,
    ''' Substring then throws, and that error is wrapped and rethrown.
    ''' </summary>
    Private Function GetParentControlURN(ByVal urn As String) As String
        Try
            Return urn.Substring(0, urn.LastIndexOf("/"))
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:GetParentControlURN", ex)
        End Try
    End Function

#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42106 ' Function doesn't return a value on all code paths. Are you missing a 'Return' statement?
#Region " Controls "

    ''' <summary>
    ''' Searches depth-first in pre-order, comparing names case-insensitively, and returns the first
    ''' match, or Nothing when there is none. A Nothing CurrentControl throws, which shows a message
    ''' box and then returns Nothing.
    ''' </summary>
    Private Function FindControl(ByVal ControlName As String, ByVal CurrentControl As Control) As Control

        Try
            For Each internalCtrl As Control In CurrentControl.Controls
                If internalCtrl.Name.ToUpper = ControlName.ToUpper Then
                    Return internalCtrl
                End If

                ' Reusing the loop variable for the recursive result does not affect the
                ' enumeration; a non-Nothing result ends the whole search.
                internalCtrl = FindControl(ControlName, internalCtrl)
                If Not internalCtrl Is Nothing Then
                    Return internalCtrl
                End If
            Next

        Catch ex As Exception
            MessageBox.Show("FindControl error : " & ex.Message, "DPI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return Nothing
    End Function


    ''' <summary>
    ''' Matches the way FindControl searches, but a Nothing CurrentControl returns Nothing without
    ''' showing a message.
    ''' </summary>
    Private Function FindControlByName(ByVal Name As String, ByVal CurrentControl As Control) As Control

        Try
            If Not CurrentControl Is Nothing Then
                For Each internalCtrl As Control In CurrentControl.Controls
                    If internalCtrl.Name.ToUpper = Name.ToUpper Then
                        Return internalCtrl
                    End If

                    internalCtrl = FindControlByName(Name, internalCtrl)
                    If Not internalCtrl Is Nothing Then
                        Return internalCtrl
                    End If
                Next
            Else
                Return Nothing
            End If

        Catch ex As Exception
            MessageBox.Show("FindControlByName error : " & ex.Message, "DPI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return Nothing
    End Function

#End Region

    ''' <summary>
    ''' Subscribed after logon but does nothing.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            Dim Dummy As String = ""
        Catch ex As Exception
            MessageBox.Show("CurrentViewChanged error : " & ex.Message, "DPI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the view by its interface name and finds that view's splitter by name. The handler is
    ''' removed before it is added, so repeated view loads never stack subscriptions. A saved
    ''' position is restored; if there is none and the "Tabs" control is under 100 pixels tall, the
    ''' splitter moves to half its parent's height, so a 601-pixel parent gives CInt(300.5), which
    ''' is 300 under banker's rounding. Any control that isn't found leads to an exception that is
    ''' shown by the catch at the end.
    ''' </summary>
    Private Sub HostApplication_ViewLoaded(ByVal sender As Object, ByVal e As ViewEventArgs)
        Try

            Dim ctlSplitter As Splitter = Nothing
            Dim ctlSplitContainer As SplitContainer = Nothing
            'Contact View
            If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then

                ctlSplitter = CType(FindControlByName("Split", CType(HostApplication.CurrentView, Control)), Splitter)
                RemoveHandler ctlSplitter.SplitterMoved, AddressOf Contact_SplitterMoved
                AddHandler ctlSplitter.SplitterMoved, AddressOf Contact_SplitterMoved

                If Preferences.GetValue("Contact.ThemedSplitter.Position") <> String.Empty Then
                    ctlSplitter.SplitPosition = Convert.ToInt32(Preferences.GetValue("Contact.ThemedSplitter.Position"))
                Else
                    If FindControl("Tabs", CType(HostApplication.CurrentView, Control)).Height < 100 Then
                        ctlSplitter.SplitPosition = CInt(ctlSplitter.Parent.Height / 2)
                    End If
                End If
                ' In this branch only the contact view gets the layout font when the view loads,
                ' and only when the switch holds exactly "TRUE".
                If Preferences.GetValue("LayoutFont.Enabled") = "TRUE" Then
                    Dim ctl As Control = Nothing
                    ctl = FindControlByName("ContactDetailView", HostApplication)
                    If Not ctl Is Nothing Then
                        SetFontLayout(ctl)
                    End If

                End If
            ElseIf HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" Then
                'Company View
                ctlSplitter = CType(FindControlByName("splitter1", CType(HostApplication.CurrentView, Control)), Splitter)
                RemoveHandler ctlSplitter.SplitterMoved, AddressOf Company_SplitterMoved
                AddHandler ctlSplitter.SplitterMoved, AddressOf Company_SplitterMoved

                If Preferences.GetValue("Company.ThemedSplitter.Position") <> String.Empty Then
                    ctlSplitter.SplitPosition = Convert.ToInt32(Preferences.GetValue("Company.ThemedSplitter.Position"))
                Else
                    If FindControl("Tabs", CType(HostApplication.CurrentView, Control)).Height < 100 Then
                        ctlSplitter.SplitPosition = CInt(ctlSplitter.Parent.Height / 2)
                    End If
                End If
                ' The company view also has a SplitContainer. Its distance is restored only when a
                ' value was saved, with no half-height fallback.
                ctlSplitContainer = CType(FindControlByName("splitContainer1", CType(HostApplication.CurrentView, Control)), SplitContainer)
                RemoveHandler ctlSplitContainer.SplitterMoved, AddressOf Company_splitContainerMoved
                AddHandler ctlSplitContainer.SplitterMoved, AddressOf Company_splitContainerMoved
                If Preferences.GetValue("Company.ThemedSplitterContainer.Position") <> String.Empty Then
                    ctlSplitContainer.SplitterDistance = Convert.ToInt32(Preferences.GetValue("Company.ThemedSplitterContainer.Position"))
                End If

            ElseIf HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" Then
                'Group View
                ctlSplitter = CType(FindControlByName("splitter1", CType(HostApplication.CurrentView, Control)), Splitter)
                RemoveHandler ctlSplitter.SplitterMoved, AddressOf Group_SplitterMoved
                AddHandler ctlSplitter.SplitterMoved, AddressOf Group_SplitterMoved
                If Preferences.GetValue("Group.ThemedSplitter.Position") <> String.Empty Then
                    ctlSplitter.SplitPosition = Convert.ToInt32(Preferences.GetValue("Group.ThemedSplitter.Position"))
                Else
                    If FindControl("Tabs", CType(HostApplication.CurrentView, Control)).Height < 100 Then
                        ctlSplitter.SplitPosition = CInt(ctlSplitter.Parent.Height / 2)
                    End If
                End If

                ' Repeats the company view's SplitContainer handling under the group keys.
                ctlSplitContainer = CType(FindControlByName("splitContainer1", CType(HostApplication.CurrentView, Control)), SplitContainer)
                RemoveHandler ctlSplitContainer.SplitterMoved, AddressOf Group_splitContainerMoved
                AddHandler ctlSplitContainer.SplitterMoved, AddressOf Group_splitContainerMoved
                If Preferences.GetValue("Group.ThemedSplitterContainer.Position") <> String.Empty Then
                    ctlSplitContainer.SplitterDistance = Convert.ToInt32(Preferences.GetValue("Group.ThemedSplitterContainer.Position"))
                End If

            ElseIf HostApplication.CurrentViewName = "Act.UI.IOpportunityDetailView" Then
                'Opportunity View
                ctlSplitter = CType(FindControlByName("splitter", CType(HostApplication.CurrentView, Control)), Splitter)
                RemoveHandler ctlSplitter.SplitterMoved, AddressOf Opportunity_SplitterMoved
                AddHandler ctlSplitter.SplitterMoved, AddressOf Opportunity_SplitterMoved
                If Preferences.GetValue("Opportunity.ThemedSplitter.Position") <> String.Empty Then
                    ctlSplitter.SplitPosition = Convert.ToInt32(Preferences.GetValue("Opportunity.ThemedSplitter.Position"))
                Else
                    If FindControl("Tabs", CType(HostApplication.CurrentView, Control)).Height < 100 Then
                        ctlSplitter.SplitPosition = CInt(ctlSplitter.Parent.Height / 2)
                    End If
                End If

            End If

            ' Applies to whichever view is current. The "Tabs" control must be a TabControl;
            ' anything else makes the cast throw, and the catch below reports it.
            If Preferences.GetValue("TabPageFont.Enabled") = "TRUE" Then
                Debug.WriteLine("Set Tab Font")
                'Catch the tab control
                Dim ctl As Control = FindControl("Tabs", CType(HostApplication.CurrentView, Control))

                If Not ctl Is Nothing Then
                    ctl.Font = FontDPITabPage
                    For Each tp As TabPage In CType(ctl, System.Windows.Forms.TabControl).TabPages
                        tp.Font = FontDPITabPage
                        SetFontTabPage(tp)
                    Next
                End If
            End If

        Catch ex As Exception
            MessageBox.Show("ViewLoaded error : " & ex.Message, "DPI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region " Splitters "

    ''' <summary>
    ''' sender is used late-bound to read SplitPosition, and the number is saved under the same key
    ''' that HostApplication_ViewLoaded reads back with Convert.ToInt32.
    ''' </summary>
    Private Sub Contact_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs)
        Try
            Preferences.SetValue("Contact.ThemedSplitter.Position", sender.SplitPosition)
        Catch ex As Exception
            MessageBox.Show("Contact_SplitterMoved error : " & ex.Message, "DPI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the company view's splitter position under the key HostApplication_ViewLoaded restores
    ''' from.
    ''' </summary>
    Private Sub Company_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs)
        Try
            Preferences.SetValue("Company.ThemedSplitter.Position", sender.SplitPosition)
        Catch ex As Exception
            MessageBox.Show("Company_SplitterMoved error : " & ex.Message, "DPI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the SplitContainer's SplitterDistance rather than a SplitPosition, under the key
    ''' HostApplication_ViewLoaded restores from.
    ''' </summary>
    Private Sub Company_splitContainerMoved(ByVal sender As Object, ByVal e As SplitterEventArgs)
        Try
            Preferences.SetValue("Company.ThemedSplitterContainer.Position", sender.SplitterDistance)
        Catch ex As Exception
            MessageBox.Show("Company_SplitterMoved error : " & ex.Message, "DPI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the group view's splitter position under the key HostApplication_ViewLoaded restores
    ''' from.
    ''' </summary>
    Private Sub Group_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs)
        Try
            Preferences.SetValue("Group.ThemedSplitter.Position", sender.SplitPosition)
        Catch ex As Exception
            MessageBox.Show("Group_SplitterMoved error : " & ex.Message, "DPI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the group view's SplitterDistance under the key HostApplication_ViewLoaded restores
    ''' from.
    ''' </summary>
    Private Sub Group_splitContainerMoved(ByVal sender As Object, ByVal e As SplitterEventArgs)
        Try
            Preferences.SetValue("Group.ThemedSplitterContainer.Position", sender.SplitterDistance)
        Catch ex As Exception
            MessageBox.Show("Group_SplitterMoved error : " & ex.Message, "DPI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the opportunity view's splitter position under the key HostApplication_ViewLoaded
    ''' restores from.
    ''' </summary>
    Private Sub Opportunity_SplitterMoved(ByVal sender As Object, ByVal e As SplitterEventArgs)
        Try
            Preferences.SetValue("Opportunity.ThemedSplitter.Position", sender.SplitPosition)
        Catch ex As Exception
            MessageBox.Show("Opportunity_SplitterMoved error : " & ex.Message, "DPI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

#Region " AppState "

    ''' <summary>
    ''' Subscribed after logon but does nothing.
    ''' </summary>
    Private Sub ACTAppState_LayoutChanged(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        Try

            Dim Dummy As String = ""
        Catch ex As Exception
            MessageBox.Show("LayoutChanged error : " & ex.Message, "DPI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing and leaves the CancelEventArgs alone, so the layout change always goes ahead.
    ''' </summary>
    Private Sub ACTAppState_LayoutChanging(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo, ByVal cea As System.ComponentModel.CancelEventArgs)
        Try

            Dim Dummy As String = ""
        Catch ex As Exception
            MessageBox.Show("LayoutChanging error : " & ex.Message, "DPI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Subscribed after logon but does nothing.
    ''' </summary>
    Private Sub ACTAppState_LayoutLoading(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        Try
        Catch ex As Exception
            MessageBox.Show("LayoutLoading error : " & ex.Message, "DPI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the layout font to the whole current view each time a layout finishes loading,
    ''' whether or not the "LayoutFont.Enabled" switch is on.
    ''' </summary>
    Private Sub ACTAppState_LayoutLoaded(ByVal layoutFileInfo As Act.UI.LayoutDesigner.LayoutFileInfo)
        Try

            SetFontLayout(CType(HostApplication.CurrentView, Control))
        Catch ex As Exception
            MessageBox.Show("LayoutLoaded error : " & ex.Message, "DPI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region
    Public Shared aNuPicklistControlRenameViews As New ArrayList
    Public Shared aContactCheckBoxRenameViews As New ArrayList

    ''' <summary>
    ''' Removes itself before doing any work, so it runs once per subscription, even if an error
    ''' occurs. On each explorer-bar group it changes only the header font name, not the size,
    ''' making the active header bold and the others regular. It then gives the toolbar font and a
    ''' height of 28 pixels to matching controls under "brandingTablePanel" and sets every direct
    ''' child of that panel to 40 pixels.
    ''' </summary>
    Private Sub UltraExplorerBar_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        RemoveHandler UltraExplorerBar.Paint, AddressOf UltraExplorerBar_Paint
        Try
            UltraExplorerBar.SuspendLayout()

            For Each eb As UltraExplorerBarGroup In UltraExplorerBar.Groups
                eb.Settings.AppearancesSmall.ActiveHeaderAppearance.FontData.Name = FontDPIToolbar.Name
                eb.Settings.AppearancesSmall.ActiveHeaderAppearance.FontData.Bold = DefaultableBoolean.True
                eb.Settings.AppearancesSmall.HeaderAppearance.FontData.Name = FontDPIToolbar.Name
                eb.Settings.AppearancesSmall.HeaderAppearance.FontData.Bold = DefaultableBoolean.False
            Next

            ' If the panel isn't found, SetFontToolbar does nothing and the loop below throws; the
            ' catch reports that, and the group header fonts set above stay in place.
            Dim ctl As Control = FindControl("brandingTablePanel", HostApplication)
            SetFontToolbar(ctl)

            For Each internalControl As Control In ctl.Controls
                internalControl.Height = 40
            Next

            UltraExplorerBar.Invalidate()

            UltraExplorerBar.ResumeLayout()


        Catch ex As Exception
            MessageBox.Show("UltraExplorerBar_Paint error : " & ex.Message, "DPI", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region " Splash Screen "

    Private ACTSPlashSCreenForm As Form

#End Region


End Class
