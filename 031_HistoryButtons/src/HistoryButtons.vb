' Adds four configurable history buttons to the History tab toolbar of the Act! contact detail
' view, plus a Tools menu entry that opens a dialog. OnLoad hooks logon and logoff and seeds
' default per-button settings in Preferences. AfterLogon works out the session type and
' registration mode, subscribes to view changes and adds the menu item. BeforeLogoff removes the
' menu item. Whenever the contact detail view becomes current, the buttons are created or
' refreshed from Preferences, unless ProductMode blocks them. A click resolves the button's
' history type, then either records a history for the current contact or opens a form.
Imports System.Reflection
Imports System.IO
Imports System.Data.SqlClient

Imports Act.Framework
Imports Act.Framework.BaseObjects
Imports Act.Framework.Histories
Imports Act.Framework.Interfaces


Imports Act.UI
Imports Act.UI.Core
Imports Gallanex.Common.Classes.ACTAPPFunctions
Imports Gallanex.Common.Classes.MiscFunctions '.ShowTip
Imports Gallanex.Common.Utilities 'GallanexEnumorators 'MakeWindowsAppearTerminalService, CopyEmbeddedFileFromAssemblyTo, GetEmbeddedText
Imports Gallanex.Common.WebService 'GetWebText, LogError, Registration

Public Class HistoryButtons
    Implements Act.UI.IPlugin

    ''' <summary>
    ''' Set once in OnLoad and used by every handler. The framework reference is needed for
    ''' contacts, activities and histories.
    ''' </summary>
    Friend HostApplication As ActApplication
    Friend HostFramework As ActFramework

    ''' <summary>
    ''' Starts as DemoMode, which still shows the buttons. AfterLogon replaces it with the
    ''' registration result, and Expired or Unregistered later stop the buttons from being added or
    ''' refreshed.
    ''' </summary>
    Private ProductMode As ProductModes = ProductModes.DemoMode

    Enum ProductModes
        DemoMode = 0
        Registered = 1
        Expired = -1
        Unregistered = -2
    End Enum

    ''' <summary>
    ''' Chosen in AfterLogon from the SessionName environment variable, and used only to pick the
    ''' registration data folder.
    ''' </summary>
    Enum SessionTypes
        Unknown = -1
        PC = 0
        TerminalServer = 1
        Citrix = 2
    End Enum

    ''' <summary>
    ''' Serves as both the registered command name and the menu control key. GetParentControlURN
    ''' trims its last path segment to find the parent menu it is added under.
    ''' </summary>
    Public Const Gallanex_URN_ViewName As String = "act-ui://com.act/application/menu/tools/HistoryButtons"

    Private Shared SessionType As SessionTypes = SessionTypes.PC

    ''' <summary>
    ''' Backed by a folder under My Documents named after the assembly. Keys follow the pattern
    ''' History.Button.N.Field, where N is the button number 1 to 4.
    ''' </summary>
    Friend Preferences As Preferences
    Friend Shared AssemblyInfo As New AssemblyInfo
    ''' <summary>
    ''' Built once on the first logon and reused by every later AddMenuItem call.
    ''' </summary>
    Private MenuIcon As System.Drawing.Icon

    ''' <summary>
    ''' Only stores the host references and subscribes to logon and logoff, because the menu and
    ''' buttons are built after logon. Then it seeds defaults.
    ''' </summary>
    Friend Sub OnLoad(ByVal App As Act.UI.ActApplication) Implements Act.UI.IPlugin.OnLoad
        HostApplication = App
        HostFramework = App.ActFramework
        AddHandler HostApplication.AfterLogon, AddressOf HostApplicationAfterLogon
        AddHandler HostApplication.BeforeLogoff, AddressOf HostApplicationBeforeLogoff

        Try
            Preferences = New Preferences(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\Gallanex Computing\" & AssemblyInfo.AsmName & "\")

            ' Defaults are written only when a key reads empty, so values already saved are never
            ' overwritten. Buttons 1 and 2 default to Call activities, buttons 3 and 4 to Meeting.
            ' The Text, HistoryName and OpenOnClick keys are not seeded here.
            If Preferences.GetValue("History.Button.1.ActivityName") = String.Empty Then Preferences.SetValue("History.Button.1.ActivityName", "Call")
            If Preferences.GetValue("History.Button.2.ActivityName") = String.Empty Then Preferences.SetValue("History.Button.2.ActivityName", "Call")

            If Preferences.GetValue("History.Button.3.ActivityName") = String.Empty Then Preferences.SetValue("History.Button.3.ActivityName", "Meeting")
            If Preferences.GetValue("History.Button.4.ActivityName") = String.Empty Then Preferences.SetValue("History.Button.4.ActivityName", "Meeting")

            If Preferences.GetValue("History.Button.1.Color") = String.Empty Then Preferences.SetValue("History.Button.1.Color", "Red")
            If Preferences.GetValue("History.Button.2.Color") = String.Empty Then Preferences.SetValue("History.Button.2.Color", "Yellow")

            If Preferences.GetValue("History.Button.3.Color") = String.Empty Then Preferences.SetValue("History.Button.3.Color", "Green")
            If Preferences.GetValue("History.Button.4.Color") = String.Empty Then Preferences.SetValue("History.Button.4.Color", "Blue")

            If Preferences.GetValue("AutoRunTimer") = String.Empty Then Preferences.SetValue("AutoRunTimer", "TRUE")
        Catch ex As Exception
            ' A failure here leaves any remaining defaults unwritten, but the logon handlers stay
            ' attached.
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Sub OnUnLoad() Implements Act.UI.IPlugin.OnUnLoad

    End Sub

    ''' <summary>
    ''' Registration runs before the UI hooks. Any exception in it is shown in a message box and
    ''' does not stop the view handler or the menu item from being added.
    ''' </summary>
    Private Sub HostApplicationAfterLogon(ByVal Sender As Object, ByVal e As System.EventArgs)
        '======================== Registration Procedure MUST BE DONE FIRST
        Try
            Dim ProductID As Gallanex.Common.Utilities.GallanexEnumorators.PluginMode = PluginMode.ContactHistoryButtons
            Dim RegSKU As String = GetProductSKU(CInt(ProductID))
            Dim ProductName As String = GetProductName(CInt(ProductID))
            Dim RegistrationDataFilename As String = GetProductRegistrationFile(CInt(ProductID))
            Dim RegistrationDescription As String = GetProductDescription(CInt(ProductID))
            Dim WebAboutPage As String = GetProductWebAboutPage(CInt(ProductID))

            Dim DataFolder As String = ""
            Dim RegCodeName As String = ""

            'change registration location
            DataFolder = Registration.GetRegistrationDataPath(AssemblyInfo.FileNamePlugin)

            ' Resolves to a folder under Local Application Data, not a file name, despite the
            ' variable's name.
            RegCodeName = GetRegTrialMarkerNameAndPath()

            'as default. Registration\ProductName is the folder where the trialmarker file is. REG\ACTAPP.Common\trialmarker.000 OR REG\MyPlugin\trialmarker.000 

            'FALLBACK MEANS IF THE NETWORK PLACE IS NOT AVAILABLE THEN USE THIS
            Dim FallbackIfNetworkUnavailable As Boolean = False     ' First use registration file to determine this.
            Dim HidePurchaseButton As Boolean = False               ' First use registration file to determine this.

            ' Only the first three letters of SessionName are compared. For example, "RDP-Tcp#5"
            ' becomes "RDP". A value shorter than three characters makes Substring throw, and the
            ' catch below then picks TerminalServer or PC from GetIsOSServer.
            Dim StrActSession As String
            Try
                If Not System.Environment.GetEnvironmentVariable("SessionName") Is Nothing Then
                    StrActSession = System.Environment.GetEnvironmentVariable("SessionName").ToUpper
                    StrActSession = StrActSession.Substring(0, 3)
                    If StrActSession = "ICA" Then
                        SessionType = SessionTypes.Citrix
                    ElseIf StrActSession = "RDP" Then
                        Try
                            If GetIsOSServer() = True Then
                                SessionType = SessionTypes.TerminalServer
                                DataFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Computing\" & AssemblyInfo.FileNamePlugin & "\"
                            Else
                                SessionType = SessionTypes.PC
                                DataFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Gallanex Computing\" & AssemblyInfo.FileNamePlugin & "\"
                            End If
                        Catch ex As Exception
                            SessionType = SessionTypes.TerminalServer
                        End Try
                    ElseIf StrActSession = "CON" Then
                        SessionType = SessionTypes.PC
                    Else
                        SessionType = SessionTypes.PC
                    End If
                Else
                    SessionType = SessionTypes.PC
                End If
            Catch ex As Exception
                If GetIsOSServer() = True Then SessionType = SessionTypes.TerminalServer Else SessionType = SessionTypes.PC
                MessageBox.Show("GetEnvironmentVariable:SessionName " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            ' Citrix and TerminalServer sessions use the per-user roaming folder. A PC session
            ' keeps either the folder from GetRegistrationDataPath or, for desktop RDP, the common
            ' folder set above.
            If Not SessionType = SessionTypes.PC Then DataFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Gallanex Computing\" & AssemblyInfo.FileNamePlugin & "\"
            Dim ACTRegistration As New Registration(HostFramework.Contacts.GetMyRecord, Nothing, ProductID, RegSKU, AssemblyInfo.FileVersion, ProductName, AssemblyInfo.FileNamePlugin, RegistrationDataFilename, RegistrationDescription, WebAboutPage, HidePurchaseButton, FallbackIfNetworkUnavailable, DataFolder, RegCodeName)  'Registration: JUST ONE CONSTRUCTOR
            ' The registration query is skipped once a logon has already recorded Registered. The
            ' second argument lets the registration code show its expired form on this first call.
            If Not ProductMode = ProductModes.Registered Then ProductMode = ACTRegistration.GetRegistrationMode(HostApplication, True)   '1st Call here. bShowExpiredFormIfExpired = TRUE when Started or False (before) after setup

        Catch ex As Exception
            MessageBox.Show("AfterLogon:GetEnvironmentVariable " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Removing before adding keeps exactly one subscription when the user logs off and back
        ' on, which raises AfterLogon again.
        RemoveHandler HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged
        AddHandler HostApplication.CurrentViewChanged, AddressOf HostApplication_CurrentViewChanged
        'Handle UI Ready

        Try
            If MenuIcon Is Nothing Then
                ' GetEmbeddedBitmapTransparent returns Nothing when the resource is absent.
                ' GetHicon then throws, and the catch below reports it without adding the menu
                ' item.
                Using bmp As Bitmap = GetEmbeddedBitmapTransparent("CircleBlue.bmp")
                    MenuIcon = System.Drawing.Icon.FromHandle(bmp.GetHicon)
                End Using
            End If
            ' A position of 0 appends the item at the end of the parent menu. The separator flag
            ' is passed as True.
            AddMenuItem(Gallanex_URN_ViewName, "History Buttons...", AddressOf OpenAbout, HostApplication, 0, True, MenuIcon)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddMenuItem:Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#Region " ACTAPPProductFunctions "
    ''' <summary>
    ''' Resource names are the root namespace plus the file name. For example, "CircleBlue.bmp" is
    ''' read as "HistoryButtons.CircleBlue.bmp", and a colour preference of "Red" selects
    ''' "CircleRed.bmp". A missing resource returns Nothing instead of throwing.
    ''' </summary>
    Private Function GetEmbeddedBitmapTransparent(ByVal strName As String) As Bitmap
        Try
            Dim strEmbeddedText As String = String.Empty


            strEmbeddedText = "HistoryButtons." + strName

            If System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(strEmbeddedText) Is Nothing Then Return Nothing
            Dim bmp As Bitmap = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(strEmbeddedText))
            ' Pure magenta pixels become transparent, so the circle images draw without a
            ' background on the toolbar.
            bmp.MakeTransparent(Color.FromArgb(255, 255, 0, 255))

            Return bmp
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Only the menu item is removed. Toolbar buttons already placed in the view, and the
    ''' view-changed subscription, are left as they are.
    ''' </summary>
    Private Sub HostApplicationBeforeLogoff(ByVal Sender As Object, ByVal e As System.EventArgs)
        'remove user interface
        Try
            RemoveMenuItem(Gallanex_URN_ViewName, HostApplication)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a Local Application Data folder path with a trailing backslash. On failure it shows
    ''' the error and returns an empty string, which is passed on to the registration object
    ''' unchanged.
    ''' </summary>
    Friend Function GetRegTrialMarkerNameAndPath() As String
        Try
            Dim strRegFileAndName As String = String.Empty
            strRegFileAndName = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Gallanex Computing\" & AssemblyInfo.FileNamePlugin & "\"
            Return strRegFileAndName
        Catch ex As Exception
            MessageBox.Show("GetRegTrialMarkerNameAndPath " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return String.Empty
    End Function
#End Region

    ''' <summary>
    ''' Only the contact detail view triggers button work. Every other view name is ignored.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        'Get the name of the current view
        Select Case HostApplication.CurrentViewName
            Case "Act.UI.IContactDetailView"
                HostApplication_CurrentViewChangedToContactDetails()
        End Select

    End Sub

    Public Sub OpenAbout()
        Try
            Dim f As New frmAboutBox(HostApplication, HostFramework, Preferences)
            f.ShowDialog(HostApplication)
            ' Called with Nothing arguments after the modal dialog closes, so buttons already in
            ' the toolbar pick up any Preferences changes while the contact detail view is
            ' current.
            HostApplication_CurrentViewChanged(Nothing, Nothing)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Safe to call repeatedly. Each button is matched by its fixed Name, so an existing button
    ''' only has its text and image refreshed, while a missing one is created once with a separator
    ''' before it.
    ''' </summary>
    Private Sub HostApplication_CurrentViewChangedToContactDetails()

        If ProductMode = ProductModes.Expired Or ProductMode = ProductModes.Unregistered Then
            Exit Sub
        End If
        'if there is a history tab.
        Try
            ' FindControl searches the current view for the History tab and then for its toolbar.
            ' If either is absent, nothing is added.
            Dim ctrlHistoryTab As Control = FindControl("historyTab", HostApplication.CurrentView)

            If Not ctrlHistoryTab Is Nothing Then
                Dim ctrlToolBar As Control = FindControl("toolStrip1", ctrlHistoryTab)
                If Not ctrlToolBar Is Nothing Then
                    Dim tb As ToolStrip = CType(ctrlToolBar, ToolStrip)

                    Dim myNewBtn As String
                    Dim myNewBtnText As String

                    ''Button1
                    Dim btnfound As Boolean = False
                    ' Refreshes the text and image from Preferences but leaves the tooltip as it
                    ' was when the button was created.
                    For Each t As ToolStripItem In tb.Items
                        If t.Name = "btnUICustomBtn1" Then
                            btnfound = True
                            t.Text = Preferences.GetValue("History.Button.1.Text")
                            t.Image = GetEmbeddedBitmapTransparent("Circle" & Preferences.GetValue("History.Button.1.Color") & ".bmp")
                            Exit For
                        End If
                    Next
                    If btnfound = False Then
                        myNewBtnText = Preferences.GetValue("History.Button.1.Text")
                        myNewBtn = "btnUICustomBtn1"
                        Dim btn1 As New ToolStripButton
                        btn1.Text = myNewBtnText
                        btn1.Image = GetEmbeddedBitmapTransparent("Circle" & Preferences.GetValue("History.Button.1.Color") & ".bmp")
                        btn1.TextImageRelation = TextImageRelation.ImageBeforeText
                        btn1.ToolTipText = myNewBtnText
                        btn1.Name = myNewBtn
                        ' The Tag holds the button number as a string. The click handler builds
                        ' its preference keys from it, so it must match the N used in the key
                        ' names.
                        btn1.Tag = "1"

                        AddHandler btn1.Click, AddressOf btnUICustomBtn1_Click
                        ' Appending puts each new button after a separator at the right-hand end
                        ' of the existing History toolbar.
                        tb.Items.Add(New ToolStripSeparator)
                        tb.Items.Add(btn1)
                    End If
                    ''End of Button1
                    ''Start Of Button2
                    Dim btn2found As Boolean = False
                    For Each t As ToolStripItem In tb.Items
                        If t.Name = "btnUICustomBtn2" Then
                            btn2found = True
                            t.Text = Preferences.GetValue("History.Button.2.Text")
                            t.Image = GetEmbeddedBitmapTransparent("Circle" & Preferences.GetValue("History.Button.2.Color") & ".bmp")
                            Exit For
                        End If
                    Next
                    If btn2found = False Then
                        myNewBtnText = Preferences.GetValue("History.Button.2.Text")
                        myNewBtn = "btnUICustomBtn2"
                        Dim btn2 As New ToolStripButton
                        btn2.Text = myNewBtnText
                        btn2.Image = GetEmbeddedBitmapTransparent("Circle" & Preferences.GetValue("History.Button.2.Color") & ".bmp")
                        btn2.TextImageRelation = TextImageRelation.ImageBeforeText
                        btn2.ToolTipText = myNewBtnText
                        btn2.Name = myNewBtn
                        btn2.Tag = "2"

                        ' All four buttons share one click handler. They differ only in their Tag,
                        ' so button 2 reads History.Button.2 settings.
                        AddHandler btn2.Click, AddressOf btnUICustomBtn1_Click
                        tb.Items.Add(New ToolStripSeparator)
                        tb.Items.Add(btn2)
                    End If
                    ''End of Button2
                    ''Start Of Button3
                    Dim btn3found As Boolean = False
                    For Each t As ToolStripItem In tb.Items
                        If t.Name = "btnUICustomBtn3" Then
                            btn3found = True
                            t.Text = Preferences.GetValue("History.Button.3.Text")
                            t.Image = GetEmbeddedBitmapTransparent("Circle" & Preferences.GetValue("History.Button.3.Color") & ".bmp")
                            Exit For
                        End If
                    Next
                    If btn3found = False Then
                        myNewBtnText = Preferences.GetValue("History.Button.3.Text")
                        myNewBtn = "btnUICustomBtn3"
                        Dim btn3 As New ToolStripButton
                        btn3.Text = myNewBtnText
                        btn3.Image = GetEmbeddedBitmapTransparent("Circle" & Preferences.GetValue("History.Button.3.Color") & ".bmp")
                        btn3.TextImageRelation = TextImageRelation.ImageBeforeText
                        btn3.ToolTipText = myNewBtnText
                        btn3.Name = myNewBtn
                        btn3.Tag = "3"

                        ' Same shared handler. Tag "3" makes it read the History.Button.3
                        ' settings, which default to a Meeting activity and a green icon.
                        AddHandler btn3.Click, AddressOf btnUICustomBtn1_Click
                        tb.Items.Add(New ToolStripSeparator)
                        tb.Items.Add(btn3)
                    End If
                    ''End of Button3

                    ''Button4 START
                    Dim btn4found As Boolean = False
                    For Each t As ToolStripItem In tb.Items
                        If t.Name = "btnUICustomBtn4" Then
                            btn4found = True
                            t.Text = Preferences.GetValue("History.Button.4.Text")
                            t.Image = GetEmbeddedBitmapTransparent("Circle" & Preferences.GetValue("History.Button.4.Color") & ".bmp")
                            Exit For
                        End If
                    Next
                    If btn4found = False Then
                        myNewBtnText = Preferences.GetValue("History.Button.4.Text")
                        myNewBtn = "btnUICustomBtn4"
                        Dim btn4 As New ToolStripButton
                        btn4.Text = myNewBtnText
                        btn4.Image = GetEmbeddedBitmapTransparent("Circle" & Preferences.GetValue("History.Button.4.Color") & ".bmp")
                        btn4.TextImageRelation = TextImageRelation.ImageBeforeText
                        btn4.ToolTipText = myNewBtnText
                        btn4.Name = myNewBtn
                        btn4.Tag = "4"

                        ' Button 4 follows the same pattern as the other three, with Tag "4" and a
                        ' blue default icon.
                        AddHandler btn4.Click, AddressOf btnUICustomBtn1_Click
                        tb.Items.Add(New ToolStripSeparator)
                        tb.Items.Add(btn4)
                    End If
                End If
            End If

        Catch ex As Exception
            'Subscribe to error logging web service called LogError
            '------------------------------------------------------------------------------
            LogError.Write(ex, "HostApplication_CurrentViewChangedToContacDetails")
            '------------------------------------------------------------------------------
            '===============================================================================

        End Try


    End Sub

    ''' <summary>
    ''' The sender's Tag is read late-bound and concatenated into keys. For example, Tag "2" reads
    ''' History.Button.2.ActivityName, HistoryName and OpenOnClick.
    ''' </summary>
    Private Sub btnUICustomBtn1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        'LogError Service Sub------------------------------------------------------------
        Try
            ' The wait cursor is restored near the end of the Try block, once the history is
            ' recorded or the form or warning is shown.
            Dim OldMousePointer As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
            '-------------------------------------------------------------------
            Dim OutcomeName As String = String.Empty
            Dim OutcomeDescription As String = String.Empty
            Dim docName As String = String.Empty
            Dim docDescription As String = String.Empty
            OutcomeName = String.Empty
            OutcomeDescription = String.Empty
            docDescription = String.Empty
            docName = ""
            Dim f As HistoryType = Nothing

            ' go through history types
            ' find ones of matching activity type
            For Each ht As HistoryType In HostFramework.Histories.GetHistoryTypes(HostFramework.Activities.GetActivityType(Preferences.GetValue("History.Button." + sender.tag + ".ActivityName")))
                ' History type names are compared case-insensitively. If several match, the last
                ' one enumerated wins because the loop does not exit early.
                If ht.Name.ToUpper = Preferences.GetValue("History.Button." + sender.tag + ".HistoryName").ToUpper Then
                    f = ht
                End If
            Next

            If Not f Is Nothing Then
                ' Only the exact upper-case string "TRUE" opens the form. Any other value,
                ' including empty, records the history at once.
                If Preferences.GetValue("History.Button." + sender.tag + ".OpenOnClick") = "TRUE" Then
                    Dim ContactHistories As New frmRecordHistoryExtended(HostApplication, HostFramework, Preferences, f)
                    ContactHistories.Show()
                Else
                    ' Start and end are both now and the outcome is empty. CreateHistory records it;
                    ' Update writes the same history again.
                    Dim h As Act.Framework.Histories.History = HostFramework.Histories.CreateHistory(HostApplication.ApplicationState.CurrentContact, Guid.Empty, f, False, Date.Now, Date.Now, OutcomeName, OutcomeDescription, Nothing)
                    h.Update()
                End If
            Else
                ' Shown when no history type under the configured activity has the configured
                ' name, so the user knows which pair to create.
                MessageBox.Show("There needs to be a history type of '" & Preferences.GetValue("History.Button." + sender.tag + ".HistoryName") & "' under an activity type of '" & Preferences.GetValue("History.Button." + sender.tag + ".ActivityName") & "' for this button to work.", "History Button", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            Cursor.Current = OldMousePointer
        Catch ex As Exception
            'Subscribe to error logging web service called LogError
            '------------------------------------------------------------------------------
            LogError.Write(ex, "btnUIRecordHistory_Click")
            '------------------------------------------------------------------------------
            '===============================================================================

        End Try

    End Sub

    ''' <summary>
    ''' Does nothing when the "Connected Menus" command bar is absent. Otherwise it replaces any
    ''' item already at the URN, so repeated logons do not add duplicates.
    ''' </summary>
    Private Sub AddMenuItem(ByVal urn As String, ByVal MenuText As String, ByVal Handler As Act.UI.CommandHandler, ByVal ACTAPP As Act.UI.ActApplication, ByVal Position As Integer, ByVal HasSeperator As Boolean, ByVal ico As System.Drawing.Icon)
        If HostApplication.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Exit Sub

        If MenuItemExists(urn, ACTAPP) Then RemoveMenuItem(urn, ACTAPP)
        Try
            Dim ParentControl As CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn))
            Dim NewButton As New CommandBarButton(MenuText, MenuText, Nothing, urn, Nothing, Nothing)
            ' The command is registered under the same URN as the button, so clicking the item
            ' calls the handler passed in.
            ACTAPP.RegisterCommand(urn, Handler, CType(0, Act.UI.RegisterType))
            ' Without an icon, the item uses a different display style.
            If Not ico Is Nothing Then
                NewButton.Icon = ico
                NewButton.DisplayStyle = CType(2, CommandBarControl.ItemDisplayStyle)
            Else
                NewButton.DisplayStyle = CType(0, CommandBarControl.ItemDisplayStyle)
            End If
            ' When the parent already has exactly one sub item, the new item always gets a
            ' separator and the HasSeperator argument is ignored.
            If ParentControl.SubItems.Length = 1 Then NewButton.HasSeparator = True Else NewButton.HasSeparator = HasSeperator
            If Position = 0 Then ParentControl.AddSubItem(NewButton) Else ParentControl.AddSubItem(NewButton, Position)
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:AddMenuItem:2", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Revokes the command first, then detaches the control from its parent if it is present.
    ''' Errors are wrapped with the function name and rethrown.
    ''' </summary>
    Private Sub RemoveMenuItem(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication)
        Try
            If ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Exit Sub
            ACTAPP.RevokeCommand(urn)
            Dim MenuControl As CommandBarControl = ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn)
            If Not MenuControl Is Nothing Then
                ' URNs with a nine-character scheme prefix have it stripped before the parent is
                ' derived. A URN shorter than nine characters makes Substring throw, which is
                ' wrapped below.
                If urn.Substring(0, 9).ToUpper = "GALLANEX:" Then
                    ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn.Substring(9))).RemoveSubItem(MenuControl)
                Else
                    ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(GetParentControlURN(urn)).RemoveSubItem(MenuControl)
                End If
            End If
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:RemoveMenuItem", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns everything before the last slash. For example, "a/b/c" gives "a/b". A URN with no
    ''' slash makes Substring receive -1 and throw, which is wrapped and rethrown.
    ''' </summary>
    Private Function GetParentControlURN(ByVal urn As String) As String
        Try
            Return urn.Substring(0, urn.LastIndexOf("/"))
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:GetParentControlURN", ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns False when the "Connected Menus" bar is missing, and otherwise whether a control is
    ''' keyed by the URN.
    ''' </summary>
    Public Shared Function MenuItemExists(ByVal urn As String, ByVal ACTAPP As Act.UI.ActApplication) As Boolean
        Try
            If Not ACTAPP.Explorer.CommandBarCollection("Connected Menus") Is Nothing Then Return Not ACTAPP.Explorer.CommandBarCollection("Connected Menus").ControlCollection(urn) Is Nothing
            Return False
        Catch ex As Exception
            Throw New Exception("ACTAPPFunctions:MenuItemExists", ex)
        End Try
    End Function
End Class
