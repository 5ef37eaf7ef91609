' Shows sticky-note windows in ACT! for the contact, company, group or opportunity in view. Stored
' notes come from a custom sub-entity table, and rule notes appear when the record matches a saved
' query that a rule names. AfterLogon loads preferences and rules, settles ProductMode and, only
' in demo or registered mode, calls AddHandlers. Each record-change handler closes open notes,
' resets the three form lists, opens stored notes and then rule notes, and calls ShowNotes. The
' form lists, CurrentNotesOpenIDs and the Current*ID fields are shared state, and clearing a
' Current*ID before calling its handler forces a refresh.
Imports System.Data.SqlClient
Imports Act.Framework.CustomEntities
Imports Act.Framework
Imports Act.Framework.Objects
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Images
Imports Act.Framework.Contacts
Imports Act.Framework.Companies
Imports Act.Framework.Groups
Imports Act.Framework.Opportunities
Imports Gallanex.Common.Classes.SmartNotes
Imports Gallanex.Common.Forms
Imports Gallanex.Common.WebService


''' <summary>
''' Implements the host's IPlugin interface. The host calls OnLoad and OnUnLoad; all other work runs
''' from the events that OnLoad and AddHandlers subscribe to, or from the menu and toolbar commands
''' registered after logon.
''' </summary>
Public Class SmartNotesLicense
    Implements Act.UI.IPlugin

    ''' <summary>
    ''' Starts as the enum member whose value is 0. AfterLogon sets it from the SessionName
    ''' environment variable, and any value other than CONSOLE triggers the per-user enablement
    ''' check before licensing.
    ''' </summary>
    Dim SessionType As GallanexEnumorators.SessionType = 0
    ''' <summary>
    ''' Completed-field descriptor, filled as a side effect the first time EntityManagerSmartNotes
    ''' is read. ShowContactManualNotes and ShowOpportunityManualNotes read the manager property
    ''' before their loop, which is what guarantees this is set when they use it.
    ''' </summary>
    Dim FieldCompleted As CustomEntityFieldDescriptor

    ''' <summary>
    ''' One signature shared by AddNote and CreateNoteEvent: a single CreateNoteEventArgs carrying
    ''' the open flag, the note text and the optional fade time, placement and colours.
    ''' </summary>
    Public Delegate Sub CreateNoteEventHandler(ByVal e As Gallanex.Common.Classes.CreateNoteEventArgs)

    ''' <summary>
    ''' Shared, so the static CreateNote overloads and BigEasyButton_Clicked can raise it without
    ''' holding a plugin instance; OnLoad subscribes the instance's CreateaNewSmartNote, which does
    ''' the actual work.
    ''' </summary>
    Public Shared Event AddNote As CreateNoteEventHandler

    ''' <summary>
    ''' Raised by CreateaNewSmartNote with the same args just before it opens the note editor or
    ''' updates the current item, letting outside listeners see or adjust the request first.
    ''' </summary>
    Public Shared Event CreateNoteEvent As CreateNoteEventHandler
    ''' <summary>
    ''' Raises AddNote with no note text. OpenNote decides whether CreateaNewSmartNote opens the
    ''' note editor or only calls Update on the binding source's current item.
    ''' </summary>
    Public Shared Sub CreateNote(ByVal OpenNote As Boolean)
        RaiseEvent AddNote(New Gallanex.Common.Classes.CreateNoteEventArgs(OpenNote, Nothing))
    End Sub
    ''' <summary>
    ''' Same as the overload above, but passes the given text as the note body in the event args.
    ''' </summary>
    Public Shared Sub CreateNote(ByVal OpenNote As Boolean, ByVal NoteText As String)
        RaiseEvent AddNote(New Gallanex.Common.Classes.CreateNoteEventArgs(OpenNote, NoteText))
    End Sub
    ''' <summary>
    ''' Carries fade time, placement and colours in the args. Of the methods in this class,
    ''' DisplayNote reads these, applying the bounds only when Top, Left, Width and Height are all
    ''' above zero.
    ''' </summary>
    Public Shared Sub CreateNote(ByVal OpenNote As Boolean, ByVal NoteText As String, ByVal FooterText As String, ByVal Secondstillfade As Integer, ByVal Top As Integer, ByVal Left As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal BackColor As Color, ByVal BackColorGradient As Color)
        RaiseEvent AddNote(New Gallanex.Common.Classes.CreateNoteEventArgs(OpenNote, NoteText, FooterText, Secondstillfade, Top, Left, Width, Height, BackColor, BackColorGradient))
    End Sub

    ''' <summary>
    ''' Supplies the plugin file name, version and product name used for the registration data path,
    ''' the trial marker folder and the about menu caption.
    ''' </summary>
    Friend Shared AssemblyInfo As New AssemblyInfo
    ''' <summary>
    ''' Name of the custom sub-entity table that holds stored notes. It is used to fetch the entity
    ''' manager and, compared case-insensitively, to tell whether an editor form belongs to this
    ''' plugin.
    ''' </summary>
    Friend Shared SmartNotesCustomTableName As String = "Stickies"
    Friend Shared SmartNotesCustomTableDisplayName As String = "Stickies"
    ''' <summary>
    ''' Shared because the static DisplayNote adds to it. Holds rule notes whose rule gave explicit
    ''' bounds plus notes created by DisplayNote, and is closed, hidden, docked and shown together
    ''' with the two instance lists.
    ''' </summary>
    Friend Shared CurrentUserPositionedForms As New ArrayList
    Dim PreferencesDIT As Preferences_Impact = Nothing
    Dim PreferencesEntity As Preferences_View
    ''' <summary>
    ''' Loaded by LoadPreferences. Its MasterSwitch value FALSE stops every record-change handler,
    ''' and its LoadRules fills oDSSmartRules; LoadPreferences must have run before any change
    ''' handler reads it.
    ''' </summary>
    Friend PreferencesSNFA As Preferences_SmartNotes
    Dim DataSetSmartNotes As DataSet
    ''' <summary>
    ''' Rule table whose first table's rows carry Category, Expires, isEnabled, QryFilenames,
    ''' Value1, Key, Top, Left, Width, Height, Secondstillfade, Color1 and Color2. Read by the
    ''' Show*SmartNotes methods and CreateNote, and replaced wholesale by LoadPreferences.
    ''' </summary>
    Dim oDSSmartRules As New dsSmartNoteRules
    Dim ArySmartRules As ArrayList
    ''' <summary>
    ''' Set by LoadPreferences from whether the custom tables exist in the current database.
    ''' </summary>
    Dim ManualNotesEnabled As Boolean = False
    Dim RTFTextBox As New RichTextBox
    Friend Shared SideKickFilePath As String = Application.StartupPath & "\Plugins\Gallanex.UI.SideKick.v3.exe"
    ''' <summary>
    ''' Each flag records that the toolbar button for that detail view was added this session, so
    ''' ACTAPP_CurrentViewChanged adds each button once. AfterLogon resets all four to False after
    ''' BeforeLogoff removed the buttons.
    ''' </summary>
    Dim ToolBarContact As Boolean = False
    Dim ToolBarCompany As Boolean = False
    Dim ToolBarGroup As Boolean = False
    Dim ToolBarOpportunity As Boolean = False
    ''' <summary>
    ''' Shared so DisplayNote and the form event handlers can reach the host. Set in OnLoad from the
    ''' argument of the same name, which shadows it there.
    ''' </summary>
    Friend Shared HostApplication As Act.UI.ActApplication
    ''' <summary>
    ''' The host's framework, taken from HostApplication in OnLoad. DisplayNote checks it to know
    ''' whether the plugin has been loaded.
    ''' </summary>
    Friend Shared HostFramework As Act.Framework.ActFramework
    ''' <summary>
    ''' Licensing state settled in AfterLogon. Change handlers return early when it is Expired or
    ''' Unregistered, and CreateaNewSmartNote acts only in DemoMode or Registered.
    ''' </summary>
    Friend Shared ProductMode As Mode
    Friend RTFBox As New RichTextBox


    ''' <summary>
    ''' True until the first switch into the contact detail view; that first switch clears it and
    ''' skips the forced reload in ACTAPP_CurrentViewChanged.
    ''' </summary>
    Private FirstTimeLoadingContactDetailsView As Boolean = True
    Friend Registration As Registration

    ''' <summary>
    ''' Cache for the toolbar image, drawn on the first read of SmartNotesBMP16 and reused for every
    ''' detail-view button.
    ''' </summary>
    Private _SmartNotesBMP16 As Bitmap
    Private _SmartNotesBMP32 As Bitmap
    Private ReadOnly Property SmartNotesBMP16() As Bitmap
        Get
            ' Draws once and then returns the same bitmap: a vertical gradient between the two
            ' given colours over the full 16x16 area, an outline, and two horizontal lines at y=1
            ' and y=2 that together with the outline's top edge form a three-pixel header strip.
            If _SmartNotesBMP16 Is Nothing Then
                _SmartNotesBMP16 = New Bitmap(16, 16)

                Dim LinearGBrush As Drawing2D.LinearGradientBrush
                Dim G As Drawing.Graphics = Graphics.FromImage(_SmartNotesBMP16)
                Dim Pen As Pen = New Pen(Color.FromArgb(192, 157, 0))
                LinearGBrush = New System.Drawing.Drawing2D.LinearGradientBrush(New RectangleF(0, 0, 16, 16), Color.FromArgb(253, 251, 177), Color.FromArgb(240, 250, 20), Drawing2D.LinearGradientMode.Vertical)
                G.FillRectangle(LinearGBrush, New RectangleF(0, 0, 16, 16))
                ' Width and height 15 rather than 16 because DrawRectangle's outline reaches one
                ' pixel past the given size; 15 keeps the right and bottom edges at pixel 15, the
                ' last column and row of the bitmap.
                G.DrawRectangle(Pen, 0, 0, 15, 15)
                G.DrawLine(Pen, 0, 1, 15, 1)
                G.DrawLine(Pen, 0, 2, 15, 2)
            End If
            Return _SmartNotesBMP16
        End Get
    End Property

    Private _EntityListSmartNotes As CustomEntityList(Of CustomSubEntityGallanex)
    Private Property EntityListSmartNotes() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityListSmartNotes
        End Get
        Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityListSmartNotes = value
        End Set
    End Property
    Private _EntityManagerSmartNotes As CustomSubEntityManager(Of CustomSubEntityGallanex)
    Private Property EntityManagerSmartNotes() As CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            ' Looks the manager up for the Stickies table on the first read and, if found, caches
            ' the Completed field descriptor as well. When the lookup returns Nothing, each later
            ' read tries again. BeforeLogoff sets it to Nothing so the next logon looks it up
            ' afresh.
            If _EntityManagerSmartNotes Is Nothing Then
                _EntityManagerSmartNotes = CustomSubEntity.GetEntityManager(HostFramework, SmartNotesCustomTableName)
                If _EntityManagerSmartNotes IsNot Nothing Then
                    FieldCompleted = CustomSubEntity.GetFieldDescriptorByANYString("Completed", _EntityManagerSmartNotes)
                End If
            End If
            Return _EntityManagerSmartNotes
        End Get
        Set(ByVal value As CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManagerSmartNotes = value
        End Set
    End Property
    Private _EntityBindingSource As BindingSource
    Private Property EntityBindingSource() As BindingSource
        Get
            ' Created on demand; CreateaNewSmartNote replaces it with a fresh BindingSource over
            ' the current contact's notes before each new note.
            If _EntityBindingSource Is Nothing Then
                _EntityBindingSource = New BindingSource
            End If
            Return _EntityBindingSource
        End Get
        Set(ByVal value As BindingSource)
            _EntityBindingSource = value
        End Set
    End Property
    ''' <summary>
    ''' Notes of the current contact, refreshed by CreateaNewSmartNote as the data source of
    ''' EntityBindingSource. EntityListSmartNotes is separate and is overwritten by each
    ''' Show*ManualNotes call.
    ''' </summary>
    Private _EntityList As CustomEntityList(Of CustomSubEntityGallanex)
    Private Property EntityList() As CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property
    ''' <summary>
    ''' IDs of stored notes already opened, so the Show*ManualNotes methods never open the same note
    ''' twice. The editor close handler removes its ID, and CloseNotes, DockNotes and UnDockNotes
    ''' clear the whole list.
    ''' </summary>
    Private CurrentNotesOpenIDs As New ArrayList
    ''' <summary>
    ''' Editor forms for stored notes, added by the FormOpen handler rather than by the methods that
    ''' open them.
    ''' </summary>
    Private CurrentManualNotesForms As New ArrayList
    ''' <summary>
    ''' Rule notes without explicit bounds; CreateNote stacks each new one relative to the last and
    ''' the first entries here.
    ''' </summary>
    Private CurrentDefaultPlacedForms As New ArrayList

    ''' <summary>
    ''' Last record each change handler acted on. A handler returns early while the record is
    ''' unchanged, so setting one to Nothing, an empty Guid, is how ReOpenNotes and the view-change
    ''' handler force a reload.
    ''' </summary>
    Private CurrentContactID As New Guid
    Private CurrentCompanyID As New Guid
    Private CurrentGroupID As New Guid
    Private CurrentOpportunityID As New Guid

    ''' <summary>
    ''' Base command ID. The per-view toolbar buttons append _CONTACT, _COMPANY, _GROUP or
    ''' _OPPORTUNITY, and BeforeLogoff removes those suffixed IDs from every toolbar.
    ''' </summary>
    Friend SmartNotes_urn_ToolBar As String = "act-ui://com.act/application/menu/tools/SmartNotes"
    Private xxxRulesFileArray As New ArrayList
    Private WithEvents xxxTimerContactChanged As New Timer


    ''' <summary>
    ''' Runs when the host loads the plugin: stores the host and its framework in the shared fields
    ''' and subscribes to logon, logoff and AddNote. Notes, licensing, menus and the remaining
    ''' events are set up in AfterLogon.
    ''' </summary>
    Friend Sub OnLoad(ByVal HostApplication As Act.UI.ActApplication) Implements Act.UI.IPlugin.OnLoad

        Try
            SmartNotesLicense.HostApplication = HostApplication
            HostFramework = HostApplication.ActFramework

            AddHandler SmartNotesLicense.HostApplication.AfterLogon, AddressOf HostApplication_AfterLogon
            AddHandler SmartNotesLicense.HostApplication.BeforeLogoff, AddressOf HostApplication_BeforeLogoff
            AddHandler AddNote, AddressOf CreateaNewSmartNote
        Catch Exp As Exception
            LogError.Write(Exp, "OnLoad")
        End Try
    End Sub

    Public Sub OnUnLoad() Implements Act.UI.IPlugin.OnUnLoad
        Try
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sets the plugin up for a session in a fixed order: preferences and rules, the session check,
    ''' registration and ProductMode, event handlers, then menus. An Exit Sub in the session check
    ''' skips registration, handlers and menus together.
    ''' </summary>
    Private Sub HostApplication_AfterLogon(ByVal Sender As Object, ByVal e As EventArgs)

        Try
            ' A failure here is only logged so licensing and menus still run, but PreferencesSNFA
            ' and the rules may then be unset for the change handlers.
            Try
                LoadPreferences()
            Catch ExP As Exception 'Could happen due to password security dialog
                LogError.Write(ExP, "AfterLogon:LoadPreferences")
            End Try



            ' All product identity strings come from the same plugin mode and feed the
            ' Registration object and the users-file name below.
            Dim ProductSKU As String = GallanexEnumorators.GetProductSKU(GallanexEnumorators.PluginMode.SmartNotes)
            Dim ProductName As String = GallanexEnumorators.GetProductName(GallanexEnumorators.PluginMode.SmartNotes)
            Dim ProductRegistrationFile As String = GallanexEnumorators.GetProductRegistrationFile(GallanexEnumorators.PluginMode.SmartNotes)
            Dim ProductDescription As String = GallanexEnumorators.GetProductDescription(GallanexEnumorators.PluginMode.SmartNotes)
            Dim ProductHelpSearchString As String = ""
            Dim ProductWebAboutPage As String = GallanexEnumorators.GetProductWebAboutPage(GallanexEnumorators.PluginMode.SmartNotes)
            Dim TrialRegistrationDataPath As String = String.Empty
            Dim TrialMarkerPath As String = String.Empty

            Try

                TrialRegistrationDataPath = Registration.GetRegistrationDataPath(AssemblyInfo.FileNamePlugin)
                TrialMarkerPath = GetRegTrialMarkerNameAndPath()


                ' SessionName is judged by its first three letters in upper case: ICA and RDP mark
                ' remote sessions, CON or anything else means console, and a missing variable also
                ' means console. For example RDP-Tcp#0 becomes RDP.
                If Environment.GetEnvironmentVariable("SessionName") IsNot Nothing Then
                    Select Case Environment.GetEnvironmentVariable("SessionName").ToUpper.Substring(0, 3)
                        Case "ICA"
                            SessionType = GallanexEnumorators.SessionType.CITRIX
                        Case "RDP"
                            SessionType = GallanexEnumorators.SessionType.RDP
                        Case "CON"
                            SessionType = GallanexEnumorators.SessionType.CONSOLE
                        Case Else
                            SessionType = GallanexEnumorators.SessionType.CONSOLE
                    End Select
                Else
                    SessionType = GallanexEnumorators.SessionType.CONSOLE
                End If
                ' On remote sessions the plugin runs only for users enabled in a per-database
                ' users file under the plugin folder, named SKU, dot, current database name, then
                ' .Users. If the file exists and holds no enabled row for the current user, or
                ' reading it throws, AfterLogon returns before registration, handlers and menus. A
                ' missing file skips the check.
                If SessionType <> GallanexEnumorators.SessionType.CONSOLE Then
                    Try
                        Dim calendarAvailUsers As New Gallanex.Common.GridEx.Rules
                        Dim calendedAvailUsersFile As String = Application.StartupPath & "\Plugins\Gallanex Computing\\" & Gallanex.Common.ServerConfig.ServerConfigFileName & "\" & ProductSKU & "." & HostFramework.CurrentDatabase & ".Users"
                        If IO.File.Exists(calendedAvailUsersFile) Then
                            calendarAvailUsers = Activities.LoadCalendarAvailUsersFromXML(HostFramework, calendedAvailUsersFile)
                            Dim userRecord As Boolean = False
                            ' Each row's Key is compared with the string form of the current
                            ' user's own contact record ID, and the first row that also has
                            ' isEnabled true ends the scan.
                            For Each xuserRecord As DataRow In calendarAvailUsers.Tables.Item(0).Rows
                                If xuserRecord.Item("Key") = HostFramework.Contacts.GetMyRecord.ID.ToString And xuserRecord.Item("isEnabled") = True Then
                                    userRecord = True
                                    Exit For
                                End If
                            Next
                            If Not userRecord Then Exit Sub

                        End If
                    Catch exp As Exception
                        LogError.Write(exp)
                        Exit Sub
                    End Try
                End If

            Catch exp As Exception
                LogError.Write(exp, "AfterLogon:GetEnvironmentVariable")
            End Try


            Try
                ' Built with the user's own contact record and the trial data and marker paths
                ' computed above, and kept in the Registration field.
                Registration = New Registration(HostFramework.Contacts.GetMyRecord, GetEmbeddedBitmap("Gallanex.UI.Impact.bmp"), GallanexEnumorators.PluginMode.SmartNotes, ProductSKU, AssemblyInfo.FileVersion, ProductName, AssemblyInfo.FileNamePlugin, ProductRegistrationFile, ProductDescription, ProductWebAboutPage, False, False, TrialRegistrationDataPath, TrialMarkerPath)
                Dim licxfile As String = Application.StartupPath & "\Plugins\Gallanex Computing\\" & ProductSKU & ".licx"


                ' An optional .licx file named after the SKU in the plugin folder is decrypted,
                ' and when its text equals a fixed value ProductMode becomes Registered and the
                ' registration check below is skipped.
                If IO.File.Exists(licxfile) Then
                    Dim strLicense As String = Decrypt(GetTextFromFile(licxfile))
                    If strLicense = "cyberclean" Then
                        ProductMode = Mode.Registered
                    End If
                End If

                ' Only when the file check did not yield Registered does Registration decide the
                ' mode, with the host application passed in.
                If ProductMode <> Mode.Registered Then
                    ProductMode = Registration.GetRegistrationMode(HostApplication, True)
                End If


                ' Unregistered is turned into DemoMode, so afterwards ProductMode is DemoMode,
                ' Registered or another value GetRegistrationMode returned, such as Expired;
                ' handlers are added only for the first two.
                If ProductMode = Mode.Unregistered Then
                    ProductMode = Mode.DemoMode
                End If
                If ProductMode = Mode.DemoMode Or ProductMode = Mode.Registered Then
                    AddHandlers()
                End If
            Catch exp As Exception
                LogError.Write(exp, "isProductRegistered:AddHandler")
            End Try

            '*****************MENUS******************
            Dim myIcon As Drawing.Icon
            ' Menus are added whatever ProductMode is, so they exist even in Expired mode; only
            ' the session check above can skip them.
            myIcon = GetEmbeddedIcon("SmartNotes16.ico")
            AddMenuItem("act-ui://com.act/application/menu/tools/SMTMenu", AssemblyInfo.Product & "...", AddressOf OpenAbout, HostApplication, 0, False, myIcon)

            AddMenuItem("act-ui://com.act/application/menu/edit/SNFAOpen", "Show all notes", AddressOf ReOpenNotes, HostApplication, 0, True, myIcon)
            ' The shortcut is set on the control found by the same ID in the Connected Menus bar,
            ' so this ID must match the AddMenuItem call above. Alt with Left gives Alt+Left for
            ' showing notes, Alt+Up hides and Alt+Right docks.
            HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/edit/SNFAOpen").ShortcutKeys = New Keys() {Keys.Alt, Keys.Left}
            AddMenuItem("act-ui://com.act/application/menu/edit/SNFAHideAll", "Hide all notes", AddressOf HideNotes, HostApplication, 0, False, Nothing)
            HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/edit/SNFAHideAll").ShortcutKeys = New Keys() {Keys.Alt, Keys.Up}
            AddMenuItem("act-ui://com.act/application/menu/edit/SNFADockAll", "Dock all notes", AddressOf DockNotes, HostApplication, 0, False, Nothing)
            HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/edit/SNFADockAll").ShortcutKeys = New Keys() {Keys.Alt, Keys.Right}
            ' Cleared so ACTAPP_CurrentViewChanged adds each detail-view toolbar button again
            ' after BeforeLogoff removed them.
            ToolBarContact = False
            ToolBarCompany = False
            ToolBarGroup = False
            ToolBarOpportunity = False


        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_AfterLogon")
        End Try
    End Sub



    ''' <summary>
    ''' Returns a folder path ending in a backslash, under the local application-data folder in a
    ''' subfolder named after the plugin file. On error it logs and returns an empty string.
    ''' </summary>
    Friend Function GetRegTrialMarkerNameAndPath() As String
        Try


            Dim strTrialRegTextFile As String = String.Empty
            strTrialRegTextFile = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\Gallanex Impact V4\\" & AssemblyInfo.FileNamePlugin & "\"
            Return strTrialRegTextFile

        Catch Exp As Exception
            LogError.Write(Exp, "GetRegTrialMarkerNameAndPath")
        End Try
        Return String.Empty
    End Function


    ''' <summary>
    ''' Undoes AfterLogon's visible work: closes every note, removes the four menu entries and the
    ''' base toolbar button, then walks every command bar whose name contains TOOLBAR in any case
    ''' and removes any of the four per-view buttons it holds. Clearing EntityManagerSmartNotes
    ''' makes the next logon look the table up again.
    ''' </summary>
    Private Sub HostApplication_BeforeLogoff(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Try
            CloseNotes()
            RemoveMenuItem("act-ui://com.act/application/menu/tools/SMTMenu", HostApplication)
            RemoveMenuItem("act-ui://com.act/application/menu/edit/SNFAOpen", HostApplication)
            RemoveMenuItem("act-ui://com.act/application/menu/edit/SNFAHideAll", HostApplication)
            RemoveMenuItem("act-ui://com.act/application/menu/edit/SNFADockAll", HostApplication)
            RemoveBigEasyButton(SmartNotes_urn_ToolBar, HostApplication)
            ' Per-view buttons can sit on any toolbar, so each one is looked up by its suffixed ID
            ' and removed only when present.
            For Each xCommandBar As Act.UI.Core.CommandBar In HostApplication.Explorer.CommandBarCollection
                If xCommandBar.Name.ToUpper.IndexOf("TOOLBAR") <> -1 Then
                    Dim BigEasyButton As Act.UI.Core.CommandBarControl
                    BigEasyButton = xCommandBar.ControlCollection.Item(SmartNotes_urn_ToolBar & "_CONTACT")
                    If Not BigEasyButton Is Nothing Then
                        xCommandBar.ControlCollection.Remove(BigEasyButton)
                    End If
                    BigEasyButton = xCommandBar.ControlCollection.Item(SmartNotes_urn_ToolBar & "_COMPANY")
                    If Not BigEasyButton Is Nothing Then
                        xCommandBar.ControlCollection.Remove(BigEasyButton)
                    End If
                    BigEasyButton = xCommandBar.ControlCollection.Item(SmartNotes_urn_ToolBar & "_GROUP")
                    If Not BigEasyButton Is Nothing Then
                        xCommandBar.ControlCollection.Remove(BigEasyButton)
                    End If
                    BigEasyButton = xCommandBar.ControlCollection.Item(SmartNotes_urn_ToolBar & "_OPPORTUNITY")
                    If Not BigEasyButton Is Nothing Then
                        xCommandBar.ControlCollection.Remove(BigEasyButton)
                    End If
                End If
            Next
            EntityManagerSmartNotes = Nothing
        Catch ex As Exception
            LogError.Write(ex, "HostApplication_BeforeLogoff")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds PreferencesSNFA from the personal-documents preferences folder and the workgroup
    ''' path, the same sources LoadPreferences uses, but leaves the rule table as it is.
    ''' </summary>
    Private Sub MasterSwitchChanged()
        Try
            PreferencesSNFA = New Preferences_SmartNotes(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\" & "Gallanex.UI.SmartNotes\", _
                                                                HostFramework.SupplementalFileManager.Workgroup.Path.ToString)


        Catch Exp As Exception
            LogError.Write(Exp, "MasterSwitchChanged")
        End Try
    End Sub


    ''' <summary>
    ''' Hides and then closes every form in all three lists, with members called late-bound on
    ''' Object. The lists keep the closed forms; callers that open new notes replace the lists
    ''' afterwards.
    ''' </summary>
    Friend Sub CloseNotes()
        Try
            For Each AForm In CurrentManualNotesForms
                AForm.visible = False
                AForm.Close()
            Next

            For Each AForm In CurrentDefaultPlacedForms
                AForm.visible = False
                AForm.Close()
            Next
            For Each AForm In CurrentUserPositionedForms
                AForm.visible = False
                AForm.Close()
            Next

            ' Resetting the ID list lets the Show*ManualNotes methods reopen every stored note on
            ' the next reload.
            CurrentNotesOpenIDs = New ArrayList
        Catch Exp As Exception
            LogError.Write(Exp, "CloseNotes")
        End Try
    End Sub

    ''' <summary>
    ''' Stored-note editors get a 90x175 minimum size and are run through the close handler, which
    ''' saves colours and, while still undocked, position and size, before DockForm moves them. Rule
    ''' notes are docked without saving anything. The open-ID list is reset afterwards.
    ''' </summary>
    Friend Sub DockNotes()
        Try
            For Each AForm In CurrentManualNotesForms
                CType(AForm, Form).MinimumSize = New Size(90, 175)
                ToolkitEvent_frmSubEntityItemEditSmartNotesClose(AForm, New System.EventArgs)
                DockForm(AForm, New System.EventArgs)
            Next
            For Each AForm In CurrentDefaultPlacedForms
                DockForm(AForm, New System.EventArgs)
            Next
            For Each AForm In CurrentUserPositionedForms
                DockForm(AForm, New System.EventArgs)
            Next

            CurrentNotesOpenIDs = New ArrayList
        Catch Exp As Exception
            LogError.Write(Exp, "DockNotes")
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of DockNotes with a wider 200x175 minimum for editors and no save step.
    ''' </summary>
    Friend Sub UnDockNotes()
        Try
            For Each AForm In CurrentManualNotesForms
                CType(AForm, Form).MinimumSize = New Size(200, 175)
                UnDockForm(AForm, New System.EventArgs)
            Next
            For Each AForm In CurrentDefaultPlacedForms
                UnDockForm(AForm, New System.EventArgs)
            Next
            For Each AForm In CurrentUserPositionedForms
                UnDockForm(AForm, New System.EventArgs)
            Next

            CurrentNotesOpenIDs = New ArrayList
        Catch Exp As Exception
            LogError.Write(Exp, "UnDockNotes")
        End Try
    End Sub


    ''' <summary>
    ''' Only hides; the forms stay in their lists, so ShowNotes can bring them back without
    ''' rebuilding them.
    ''' </summary>
    Friend Sub HideNotes()
        Try
            For Each AForm In CurrentManualNotesForms
                AForm.Visible = False
            Next
            For Each AForm In CurrentDefaultPlacedForms
                AForm.Visible = False
            Next
            For Each AForm In CurrentUserPositionedForms
                AForm.Visible = False
            Next

        Catch Exp As Exception
            LogError.Write(Exp, "HideNotes")
        End Try
    End Sub

    ''' <summary>
    ''' For each form in the three lists, shows it owned by the host window if it is hidden and not
    ''' disposed, and raises opacity from 0 to 1. Opacity 0 is how the FormOpen handler keeps a
    ''' stored note invisible until here. Errors from Show are swallowed per form so the remaining
    ''' forms are still processed.
    ''' </summary>
    Friend Sub ShowNotes()
        Try
            For Each AForm In CurrentManualNotesForms
                If AForm.visible = False And AForm.isdisposed = False Then
                    Try
                        AForm.Show(HostApplication)
                    Catch exp As Exception
                    End Try
                End If
                If AForm.opacity = 0 And AForm.isdisposed = False Then
                    AForm.opacity = 1.0
                End If
            Next
            For Each AForm In CurrentDefaultPlacedForms
                If AForm.visible = False And AForm.isdisposed = False Then
                    Try
                        AForm.Show(HostApplication)
                    Catch exp As Exception
                    End Try
                End If
                If AForm.opacity = 0 And AForm.isdisposed = False Then
                    AForm.opacity = 1.0
                End If
            Next
            For Each AForm In CurrentUserPositionedForms
                If AForm.visible = False And AForm.isdisposed = False Then
                    Try
                        AForm.Show(HostApplication)
                    Catch exp As Exception
                    End Try
                End If
                If AForm.opacity = 0 And AForm.isdisposed = False Then
                    AForm.opacity = 1.0
                End If
            Next
        Catch Exp As Exception
            LogError.Write(Exp, "ShowNotes")
        End Try
    End Sub

    ''' <summary>
    ''' Handles the view-change event in two independent parts: it adds the note button to the
    ''' current detail view's toolbar once per session, then forces the matching record handler to
    ''' reload notes. A usrViewGeneric sender closes all notes and skips both parts.
    ''' </summary>
    Private Sub ACTAPP_CurrentViewChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If TypeOf sender Is Gallanex.Common.Views.usrViewGeneric Then
                CloseNotes()
                Exit Sub
            End If
            Dim strCommandBar As String = String.Empty
            ' AdditonalID keeps the base ID unless a detail-view case sets a suffixed one.
            ' strCommandBar stays empty for other views and for views whose button is already
            ' present, which skips the toolbar step.
            Dim AdditonalID As String = SmartNotes_urn_ToolBar
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    If ToolBarContact = False Then
                        strCommandBar = "Contact Detail Toolbar"
                        ToolBarContact = True
                        AdditonalID = SmartNotes_urn_ToolBar + "_CONTACT"
                    End If
                Case "Act.UI.ICompanyDetailView"
                    If ToolBarCompany = False Then
                        strCommandBar = "Company Detail Toolbar"
                        ToolBarCompany = True
                        AdditonalID = SmartNotes_urn_ToolBar + "_COMPANY"
                    End If
                Case "Act.UI.IGroupDetailView"
                    If ToolBarGroup = False Then
                        strCommandBar = "Group Detail Toolbar"
                        ToolBarGroup = True
                        AdditonalID = SmartNotes_urn_ToolBar + "_GROUP"
                    End If
                Case "Act.UI.IOpportunityDetailView"
                    If ToolBarOpportunity = False Then
                        strCommandBar = "Opportunity Detail Toolbar"
                        ToolBarOpportunity = True
                        AdditonalID = SmartNotes_urn_ToolBar + "_OPPORTUNITY"
                    End If
                Case Else
            End Select
            ' The view's flag is set before this check, so for a given view the toolbar step runs
            ' at most once per session.
            If strCommandBar <> String.Empty Then
                If HostApplication.Explorer.CommandBarCollection.Item(strCommandBar) IsNot Nothing Then
                    AddToolBarItem(strCommandBar, AdditonalID, "New Sticky Note", "New Sticky Note...", SmartNotesBMP16, SmartNotesBMP16, HostApplication, True)
                    ' Binds the button ID to BigEasyButton_Clicked, which raises AddNote, then
                    ' enables the button and repaints the host.
                    HostApplication.RegisterCommand(AdditonalID, AddressOf BigEasyButton_Clicked)
                    HostApplication.Explorer.SetActButtonItemEnabled(AdditonalID, True)
                    HostApplication.Invalidate()
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_CurrentViewChanged:AddToolbar")
        End Try

        Try
            ' The first time the contact detail view appears nothing is reloaded and the flag is
            ' cleared. On every later view change the detail view's stored ID is cleared and its
            ' handler called, so notes reload even for the same record.
            If FirstTimeLoadingContactDetailsView Then
                If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                    FirstTimeLoadingContactDetailsView = False
                    Exit Sub
                End If
            Else
                Select Case HostApplication.CurrentViewName
                    Case "Act.UI.IContactDetailView"
                        CurrentContactID = Nothing
                        HostApplication_CurrentContactChanged(HostApplication, New EventArgs)
                    Case "Act.UI.ICompanyDetailView"
                        CurrentCompanyID = Nothing
                        HostApplication_CurrentCompanyChanged(HostApplication, New EventArgs)
                    Case "Act.UI.IGroupDetailView"
                        CurrentGroupID = Nothing
                        HostApplication_CurrentGroupChanged(HostApplication, New EventArgs)
                    Case "Act.UI.IOpportunityDetailView"
                        CurrentOpportunityID = Nothing
                        HostApplication_CurrentOpportunityChanged(HostApplication, New EventArgs)
                    Case Else
                        ' Any other view, list views included, closes every note.
                        CloseNotes()
                End Select
            End If
        Catch Exp As Exception
            LogError.Write(Exp, "ACTAPP_CurrentViewChanged:CloseNotes")
        End Try


    End Sub

#Region "Current Contact"
    ''' <summary>
    ''' Reloads notes for the newly current contact. Returns early with no current contact,
    ''' MasterSwitch FALSE, ProductMode Expired or Unregistered, or an unchanged contact ID.
    ''' </summary>
    Private Sub HostApplication_CurrentContactChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If HostApplication.ApplicationState.CurrentContact Is Nothing Then Exit Sub

            If PreferencesSNFA.GetValue("MasterSwitch") = "FALSE" Then Exit Sub

            If ProductMode = Mode.Expired Or ProductMode = Mode.Unregistered Then
                Exit Sub
            End If
            ' Comparing with the stored ID skips a reload when the event fires again for the same
            ' contact.
            If CurrentContactID = HostApplication.ApplicationState.CurrentContact.ID Then Exit Sub

            CurrentContactID = HostApplication.ApplicationState.CurrentContact.ID
            ' DoEvents lets pending window messages run before the forms close. After CloseNotes,
            ' each list whose first form is still visible gets another DoEvents and CloseNotes
            ' pass.
            Application.DoEvents()

            CloseNotes()
            If CurrentManualNotesForms IsNot Nothing AndAlso CurrentManualNotesForms.Count > 0 Then
                If CurrentManualNotesForms(0).visible = True Then
                    Application.DoEvents()
                    CloseNotes()
                End If
            End If
            If CurrentDefaultPlacedForms IsNot Nothing AndAlso CurrentDefaultPlacedForms.Count > 0 Then
                If CurrentDefaultPlacedForms(0).visible = True Then
                    Application.DoEvents()
                    CloseNotes()
                End If
            End If
            If CurrentUserPositionedForms IsNot Nothing AndAlso CurrentUserPositionedForms.Count > 0 Then
                If CurrentUserPositionedForms(0).visible = True Then
                    Application.DoEvents()
                    CloseNotes()
                End If
            End If
            ' Fresh lists drop the closed forms; the two show methods below fill them again.
            CurrentManualNotesForms = New ArrayList
            CurrentDefaultPlacedForms = New ArrayList
            CurrentUserPositionedForms = New ArrayList

            Dim CurrentContactLocal As Contact = Nothing
            CurrentContactLocal = HostApplication.ApplicationState.CurrentContact

            ' Stored notes open before rule notes, and each of these two methods ends by calling
            ' ShowNotes.
            ShowContactManualNotes(HostApplication.ApplicationState.CurrentContact)
            ShowContactSmartNotes(HostApplication.ApplicationState.CurrentContact)
        Catch exp As Exception
            LogError.Write(exp, "HostApplication_CurrentContactChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Opens an editor for each stored note linked to the contact whose Completed field is False
    ''' and whose ID is not already open. This method does not add the forms itself;
    ''' CurrentManualNotesForms is filled by the FormOpen handler.
    ''' </summary>
    Private Sub ShowContactManualNotes(ByVal CurrentContact As Act.Framework.Contacts.Contact)
        Dim responseTime, startTime As DateTime

        Try
            ' Reading the manager property here also sets FieldCompleted, which the loop depends
            ' on.
            If EntityManagerSmartNotes IsNot Nothing Then
                EntityListSmartNotes = CustomSubEntity.GetEntityList(EntityManagerSmartNotes, CurrentContact, Nothing, Nothing)
                For Each CustomEntity As CustomSubEntityGallanex In EntityListSmartNotes
                    If FieldCompleted.GetValue(CustomEntity) = False Then
                        If CurrentNotesOpenIDs.Contains(CustomEntity.ID) = False Then
                            CurrentNotesOpenIDs.Add(CustomEntity.ID)
                            SmartNoteItemEdit(HostFramework, CustomEntity, EntityManagerSmartNotes, PreferencesDIT, PreferencesEntity, PreferencesSNFA, False)
                        End If
                    End If
                Next
            End If
        Catch Exp As Exception
            LogError.Write(Exp, "ShowContactManualNotes")
        End Try

        startTime = Now
        responseTime = Now
        ShowNotes()
    End Sub

    ''' <summary>
    ''' For each CONTACTS rule that is enabled and not expired, scans the workgroup Queries folder
    ''' for .QRY files named in the rule, runs each named query and, if the current contact is in
    ''' the result, creates one note for that rule. A failure in one rule is logged and the loop
    ''' moves on to the next rule.
    ''' </summary>
    Private Sub ShowContactSmartNotes(ByVal CurrentContact As Act.Framework.Contacts.Contact)
        Try
            For Each row As DataRow In oDSSmartRules.Tables(0).Rows
                If row("Category").ToString().ToUpper() = "CONTACTS".ToUpper Then
                    Dim NoteExpired As Boolean = False
                    If row("Expires") IsNot DBNull.Value Then
                        ' A rule expires when its Expires date is today or earlier; DBNull or
                        ' Date.MinValue means no expiry. Example: yesterday or today expires the
                        ' rule, tomorrow keeps it active.
                        If row("Expires") <= Date.Now.Date And row("Expires") <> Date.MinValue Then
                            NoteExpired = True
                        End If
                    End If
                    If row("isEnabled") = True And NoteExpired = False Then
                        Try
                            Dim strExtension As String = 0
                            Dim oDirectoryInfo As New System.IO.DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
                            Dim strSearchString As String = "*.QRY"
                            Dim FileClient As IO.FileInfo() = oDirectoryInfo.GetFiles(strSearchString)
                            Dim xmlstring As String = String.Empty
                            Dim FilterString As String = row("QryFilenames")
                            For Each oFileInfo As IO.FileInfo In FileClient
                                ' Names are matched as substrings with a leading semicolon,
                                ' ignoring case, so each file name in QryFilenames must be
                                ' preceded by a semicolon. Example: ;Hot.qry;VIP.qry selects both
                                ' Hot.qry and VIP.qry.
                                If FilterString.ToUpper.Contains(";" + oFileInfo.Name.ToUpper) Then
                                    Dim FILE_NAME As String = oFileInfo.FullName
                                    ' The stream is closed in Finally as soon as the criteria are
                                    ' loaded, before the lookup runs.
                                    Dim fs As New System.IO.FileStream(FILE_NAME, System.IO.FileMode.Open)
                                    Dim criteria() As Act.Framework.Lookups.Criteria
                                    Try
                                        criteria = HostFramework.Lookups.LoadLookupCriteria(fs)
                                    Finally
                                        fs.Close()
                                    End Try
                                    ' Runs the saved criteria; whether the current contact is in
                                    ' the result decides the match.
                                    Dim CtcList As Act.Framework.Lookups.ContactLookup = HostFramework.Lookups.LookupContactsReplace(criteria, True, True)
                                    If CtcList.GetContacts(Nothing).Contains(HostApplication.ApplicationState.CurrentContact) Then
                                        'This meets our condition for displaying a Smart Note
                                        CreateNote(CurrentContact, Nothing, Nothing, Nothing, row, "sFilterString")
                                        ' Ends only the file loop, so one rule produces at most
                                        ' one note while later rules are still checked.
                                        Exit For
                                    End If
                                End If
                            Next
                        Catch exp As Exception
                            LogError.Write(exp, "TRY:ShowContactSmartNotes")
                        End Try
                    End If
                End If

            Next

        Catch exp As Exception
            LogError.Write(exp, "ShowContactSmartNotes")
        End Try
        ShowNotes()
    End Sub

#End Region

#Region "Current Company"

    ''' <summary>
    ''' Same flow as the contact handler, but reads the company from the sender cast to
    ''' ActApplication, so callers must pass the host application as sender, as the view-change
    ''' handler and ReOpenNotes do.
    ''' </summary>
    Private Sub HostApplication_CurrentCompanyChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If PreferencesSNFA.GetValue("MasterSwitch") = "FALSE" Then Exit Sub
            If ProductMode = Mode.Expired Or ProductMode = Mode.Unregistered Then
                Exit Sub
            End If
            ' Comparing with the stored ID skips a reload when the same company is still current.
            If CurrentCompanyID = CType(sender, Act.UI.ActApplication).ApplicationState.CurrentCompany.ID Then Exit Sub
            CurrentCompanyID = CType(sender, Act.UI.ActApplication).ApplicationState.CurrentCompany.ID
            CloseNotes()

            CurrentManualNotesForms = New ArrayList
            CurrentDefaultPlacedForms = New ArrayList
            CurrentUserPositionedForms = New ArrayList

            Dim CurrentCompanyLocal As Company = Nothing
            CurrentCompanyLocal = CType(sender, Act.UI.ActApplication).ApplicationState.CurrentCompany

            ShowCompanyManualNotes(HostApplication.ApplicationState.CurrentCompany)
            ShowCompanySmartNotes(HostApplication.ApplicationState.CurrentCompany)
            ShowNotes()
        Catch exp As Exception
            LogError.Write(exp, "HostApplication_CurrentCompanyChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Company counterpart of ShowContactManualNotes; it does not call ShowNotes itself, leaving
    ''' that to the change handler.
    ''' </summary>
    Private Sub ShowCompanyManualNotes(ByVal CurrentCompany As Company)
        Try
            If EntityManagerSmartNotes IsNot Nothing Then
                EntityListSmartNotes = CustomSubEntity.GetEntityList(EntityManagerSmartNotes, CurrentCompany, Nothing, Nothing)
                For Each CustomEntity As CustomSubEntityGallanex In EntityListSmartNotes
                    Dim CustomEntityFieldDescriptor As CustomEntityFieldDescriptor
                    ' The Completed descriptor is fetched again for every note here, where the
                    ' contact and opportunity versions reuse FieldCompleted.
                    CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Completed", EntityManagerSmartNotes)
                    If CustomEntityFieldDescriptor.GetValue(CustomEntity) = False Then
                        If CurrentNotesOpenIDs.Contains(CustomEntity.ID) = False Then
                            CurrentNotesOpenIDs.Add(CustomEntity.ID)
                            SmartNoteItemEdit(HostFramework, CustomEntity, EntityManagerSmartNotes, PreferencesDIT, PreferencesEntity, PreferencesSNFA, False)
                        End If
                    End If
                Next
            End If
        Catch Exp As Exception
            LogError.Write(Exp, "ShowCompanyManualNotes")
        End Try
    End Sub

    ''' <summary>
    ''' Company rules: same expiry and semicolon filename matching as the contact version, over .CRY
    ''' query files.
    ''' </summary>
    Private Sub ShowCompanySmartNotes(ByVal CurrentCompany As Company)
        Try
            For Each row As DataRow In oDSSmartRules.Tables(0).Rows
                If row("Category").ToString().ToUpper() = "COMPANIES".ToUpper Then
                    Dim NoteExpired As Boolean = False
                    If row("Expires") IsNot DBNull.Value Then
                        If row("Expires") <= Date.Now.Date And row("Expires") <> Date.MinValue Then
                            NoteExpired = True
                        End If
                    End If
                    If row("isEnabled") = True And NoteExpired = False Then
                        Try
                            Dim strExtension As String = 0
                            Dim oDirectoryInfo As New IO.DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
                            ' Company rules look only at .CRY files, so a .QRY name in
                            ' QryFilenames is never matched here.
                            Dim strSearchString As String = "*.CRY"
                            Dim FileClient As IO.FileInfo() = oDirectoryInfo.GetFiles(strSearchString)
                            Dim xmlstring As String = String.Empty
                            Dim FilterString As String = row("QryFilenames")
                            For Each oFileInfo As IO.FileInfo In FileClient
                                If FilterString.ToUpper.Contains(";" + oFileInfo.Name.ToUpper) Then
                                    Dim FILE_NAME As String = oFileInfo.FullName
                                    Dim fs As New IO.FileStream(FILE_NAME, IO.FileMode.Open)
                                    Dim criteria() As Act.Framework.Lookups.Criteria
                                    Try
                                        criteria = HostFramework.Lookups.LoadLookupCriteria(fs)
                                    Finally
                                        fs.Close()
                                    End Try
                                    ' Company criteria run through LookupCompaniesReplace, and
                                    ' membership of the current company decides the match.
                                    Dim CoList As Act.Framework.Lookups.CompanyLookup = HostFramework.Lookups.LookupCompaniesReplace(criteria)
                                    If CoList.GetCompanies(Nothing).Contains(HostApplication.ApplicationState.CurrentCompany) Then
                                        'This meets our condition for displaying a Smart Note
                                        CreateNote(Nothing, CurrentCompany, Nothing, Nothing, row, "sFilterString")
                                        Exit For
                                    End If
                                End If
                            Next
                        Catch exp As Exception
                            LogError.Write(exp, "TRY:ShowCompanySmartNotes")
                        End Try
                    End If
                End If

            Next
        Catch exp As Exception
            LogError.Write(exp, "ShowCompanySmartNotes")
        End Try
        ShowNotes()
    End Sub


#End Region

#Region "Current Group"
    ''' <summary>
    ''' Group counterpart of the company handler, with the same requirement that the sender be the
    ''' host application.
    ''' </summary>
    Private Sub HostApplication_CurrentGroupChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If PreferencesSNFA.GetValue("MasterSwitch") = "FALSE" Then Exit Sub
            If ProductMode = Mode.Expired Or ProductMode = Mode.Unregistered Then
                Exit Sub
            End If
            ' The group comes from the sender cast, so a different sender type throws and is
            ' logged.
            If CurrentGroupID = CType(sender, Act.UI.ActApplication).ApplicationState.CurrentGroup.ID Then Exit Sub
            CurrentGroupID = CType(sender, Act.UI.ActApplication).ApplicationState.CurrentGroup.ID
            CloseNotes()

            CurrentManualNotesForms = New ArrayList
            CurrentDefaultPlacedForms = New ArrayList
            CurrentUserPositionedForms = New ArrayList

            Dim CurrentGroupLocal As Group = Nothing
            CurrentGroupLocal = CType(sender, Act.UI.ActApplication).ApplicationState.CurrentGroup

            ShowGroupManualNotes(HostApplication.ApplicationState.CurrentGroup)
            ShowGroupSmartNotes(HostApplication.ApplicationState.CurrentGroup)
            ShowNotes()
        Catch exp As Exception
            LogError.Write(exp, "HostApplication_CurrentGroupChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Group counterpart of ShowCompanyManualNotes, fetching the Completed descriptor per note.
    ''' </summary>
    Private Sub ShowGroupManualNotes(ByVal CurrentGroup As Group)
        Try
            If EntityManagerSmartNotes IsNot Nothing Then
                EntityListSmartNotes = CustomSubEntity.GetEntityList(EntityManagerSmartNotes, CurrentGroup, Nothing, Nothing)
                For Each CustomEntity As CustomSubEntityGallanex In EntityListSmartNotes
                    Dim CustomEntityFieldDescriptor As CustomEntityFieldDescriptor
                    CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Completed", EntityManagerSmartNotes)
                    If CustomEntityFieldDescriptor.GetValue(CustomEntity) = False Then
                        If CurrentNotesOpenIDs.Contains(CustomEntity.ID) = False Then
                            CurrentNotesOpenIDs.Add(CustomEntity.ID)
                            SmartNoteItemEdit(HostFramework, CustomEntity, EntityManagerSmartNotes, PreferencesDIT, PreferencesEntity, PreferencesSNFA, False)
                        End If
                    End If
                Next
            End If
        Catch Exp As Exception
            LogError.Write(Exp, "ShowGroupManualNotes")
        End Try
    End Sub

    ''' <summary>
    ''' Group rules: same expiry and filename matching, over .GRY query files, with
    ''' LookupGroupsReplace deciding membership.
    ''' </summary>
    Private Sub ShowGroupSmartNotes(ByVal CurrentGroup As Group)
        Try
            For Each row As DataRow In oDSSmartRules.Tables(0).Rows
                If row("Category").ToString().ToUpper() = "GROUPS".ToUpper Then
                    Dim NoteExpired As Boolean = False
                    If row("Expires") IsNot DBNull.Value Then
                        If row("Expires") <= Date.Now.Date And row("Expires") <> Date.MinValue Then
                            NoteExpired = True
                        End If
                    End If
                    If row("isEnabled") = True And NoteExpired = False Then
                        Try
                            Dim strExtension As String = 0
                            Dim oDirectoryInfo As New System.IO.DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
                            ' Group rules look only at .GRY files in the Queries folder.
                            Dim strSearchString As String = "*.GRY"
                            Dim FileClient As IO.FileInfo() = oDirectoryInfo.GetFiles(strSearchString)
                            Dim xmlstring As String = String.Empty
                            Dim FilterString As String = row("QryFilenames")
                            For Each oFileInfo As IO.FileInfo In FileClient

                                If FilterString.ToUpper.Contains(";" + oFileInfo.Name.ToUpper) Then
                                    Dim FILE_NAME As String = oFileInfo.FullName
                                    Dim fs As New System.IO.FileStream(FILE_NAME, System.IO.FileMode.Open)
                                    Dim criteria() As Act.Framework.Lookups.Criteria
                                    Try
                                        criteria = HostFramework.Lookups.LoadLookupCriteria(fs)
                                    Finally
                                        fs.Close()
                                    End Try
                                    Dim GroupList As Act.Framework.Lookups.GroupLookup = HostFramework.Lookups.LookupGroupsReplace(criteria)
                                    If GroupList.GetGroups(Nothing).Contains(HostApplication.ApplicationState.CurrentGroup) Then
                                        'This meets our condition for displaying a Smart Note
                                        CreateNote(Nothing, Nothing, CurrentGroup, Nothing, row, "sFilterString")
                                        Exit For
                                    End If
                                End If
                            Next
                        Catch exp As Exception
                            LogError.Write(exp)
                        End Try
                    End If
                End If

            Next

        Catch exp As Exception
            LogError.Write(exp, "ShowGroupSmartNotes")
        End Try
        ShowNotes()
    End Sub


#End Region

#Region "Current Opportunity"

    ''' <summary>
    ''' Reads the current opportunity late-bound through CallByName on ApplicationState as a method
    ''' call, then proceeds like the other handlers. AddHandlers attaches it through reflection.
    ''' </summary>
    Private Sub HostApplication_CurrentOpportunityChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If PreferencesSNFA.GetValue("MasterSwitch") = "FALSE" Then Exit Sub
            If ProductMode = Mode.Expired Or ProductMode = Mode.Unregistered Then
                Exit Sub
            End If
            Dim CurrentOpportunity As Opportunity = Nothing
            ' Late binding means this compiles against host versions whose ApplicationState has no
            ' such member; the call then fails at run time and is logged.
            CurrentOpportunity = CallByName(HostApplication.ApplicationState, "CurrentOpportunity", CallType.Method)
            If CurrentOpportunityID = CurrentOpportunity.ID Then Exit Sub
            CurrentOpportunityID = CurrentOpportunity.ID
            CloseNotes()

            CurrentManualNotesForms = New ArrayList
            CurrentDefaultPlacedForms = New ArrayList
            CurrentUserPositionedForms = New ArrayList


            ShowOpportunityManualNotes(HostApplication.ApplicationState.CurrentOpportunity)
            ShowOpportunitySmartNotes(HostApplication.ApplicationState.CurrentOpportunity)
            ShowNotes()
        Catch exp As Exception
            LogError.Write(exp, "HostApplication_CurrentOpportunityChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Opportunity counterpart of ShowContactManualNotes, relying on FieldCompleted set by the
    ''' manager read above it.
    ''' </summary>
    Private Sub ShowOpportunityManualNotes(ByVal CurrentOpportunity As Opportunity)
        Try
            If EntityManagerSmartNotes IsNot Nothing Then
                EntityListSmartNotes = CustomSubEntity.GetEntityList(EntityManagerSmartNotes, CurrentOpportunity, Nothing, Nothing)
                For Each CustomEntity As CustomSubEntityGallanex In EntityListSmartNotes
                    If FieldCompleted.GetValue(CustomEntity) = False Then
                        If CurrentNotesOpenIDs.Contains(CustomEntity.ID) = False Then
                            CurrentNotesOpenIDs.Add(CustomEntity.ID)
                            SmartNoteItemEdit(HostFramework, CustomEntity, EntityManagerSmartNotes, PreferencesDIT, PreferencesEntity, PreferencesSNFA, False)
                        End If
                    End If
                Next
            End If
        Catch Exp As Exception
            LogError.Write(Exp, "ShowOpportunityManualNotes")
        End Try
    End Sub

    ''' <summary>
    ''' Opportunity rules: same expiry and filename matching, over .ORY query files, with
    ''' LookupOpportunitiesReplace deciding membership.
    ''' </summary>
    Private Sub ShowOpportunitySmartNotes(ByVal CurrentOpportunity As Opportunity)
        Try
            For Each row As DataRow In oDSSmartRules.Tables(0).Rows
                If row("Category").ToString().ToUpper() = "OPPORTUNITIES".ToUpper Then
                    Dim NoteExpired As Boolean = False
                    If row("Expires") IsNot DBNull.Value Then
                        If row("Expires") <= Date.Now.Date And row("Expires") <> Date.MinValue Then
                            NoteExpired = True
                        End If
                    End If
                    If row("isEnabled") = True And NoteExpired = False Then
                        Try
                            Dim strExtension As String = 0
                            Dim oDirectoryInfo As New System.IO.DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
                            Dim strSearchString As String = "*.ORY"
                            Dim FileClient As IO.FileInfo() = oDirectoryInfo.GetFiles(strSearchString)
                            Dim xmlstring As String = String.Empty
                            Dim FilterString As String = row("QryFilenames")
                            For Each oFileInfo As IO.FileInfo In FileClient
                                If FilterString.ToUpper.Contains(";" + oFileInfo.Name.ToUpper) Then
                                    Dim FILE_NAME As String = oFileInfo.FullName
                                    Dim fs As New IO.FileStream(FILE_NAME, IO.FileMode.Open)
                                    Dim criteria() As Act.Framework.Lookups.Criteria
                                    Try
                                        criteria = HostFramework.Lookups.LoadLookupCriteria(fs)
                                    Finally
                                        fs.Close()
                                    End Try
                                    Dim OppList As Act.Framework.Lookups.OpportunityLookup = HostFramework.Lookups.LookupOpportunitiesReplace(criteria)
                                    If OppList.GetOpportunities(Nothing).Contains(HostApplication.ApplicationState.CurrentOpportunity) Then
                                        'This meets our condition for displaying a Smart Note
                                        CreateNote(Nothing, Nothing, Nothing, CurrentOpportunity, row, "sFilterString")
                                        Exit For
                                    End If
                                End If
                            Next
                        Catch exp As Exception
                            LogError.Write(exp, "TRY:ShowOpportunitySmartNotes")
                        End Try
                    End If
                End If
            Next
        Catch exp As Exception
            LogError.Write(exp, "ShowOpportunitySmartNotes")
        End Try
        ShowNotes()
    End Sub

#End Region
    ''' <summary>
    ''' Builds one rule note window. Value1 is merged for the given record, only one of the four
    ''' being non-Nothing, then the [FilterString] and [FilterName] placeholders become the
    ''' FilterString argument and the rule's Key. The window is placed and coloured here but not
    ''' shown; ShowNotes shows it.
    ''' </summary>
    Private Sub CreateNote(ByVal Contact As Act.Framework.Contacts.Contact, ByVal Company As Act.Framework.Companies.Company, ByVal Group As Act.Framework.Groups.Group, ByVal Opportunity As Act.Framework.Opportunities.Opportunity, ByVal row As DataRow, ByVal FilterString As String)
        Try
            ' Only the contact goes to the constructor; the other three record types are set as
            ' properties and stay Nothing when not given.
            Dim MergedDocuments As New Gallanex.Common.DocEngine.MergeDocuments(HostFramework, Contact)
            MergedDocuments.CurrentCompany = Company
            MergedDocuments.CurrentGroup = Group
            MergedDocuments.CurrentOpportunity = Opportunity
            ' The raw rule text stays in use if the bracket merge throws.
            Dim rtfText As String = row("Value1")
            Try
                ' Field tags in the text are delimited by angle brackets, so a tag such as
                ' <FieldName> is replaced with the record's value.
                rtfText = MergedDocuments.MergeStringUsingBrackets(row("Value1"), "<", ">", Contact)
            Catch ex As Exception
            End Try
            Try
                rtfText = rtfText.Replace("[FilterString]", FilterString)
                rtfText = rtfText.Replace("[FilterName]", row("Key"))
            Catch ex As Exception
            End Try
            ' Secondstillfade from the rule sets the note's fade time, and PreferencesSNFA is
            ' passed through to the note form.
            Dim SmartNote As New frmBaseNote(row("Secondstillfade"), PreferencesSNFA)
            SmartNote.NoteRTF = rtfText
            ' Bounds apply only when Top, Left, Width and Height are all above zero; SetBounds
            ' takes left before top. Sizes under 30 wide or 60 high are raised to those minimums,
            ' and the note joins the user-positioned list.
            If Convert.ToInt32(row("Top")) > 0 And Convert.ToInt32(row("Left")) > 0 And Convert.ToInt32(row("Width")) > 0 And Convert.ToInt32(row("Height")) > 0 Then
                SmartNote.SetBounds(Convert.ToInt32(row("Left")), Convert.ToInt32(row("Top")), Convert.ToInt32(row("Width")), Convert.ToInt32(row("Height")))
                If SmartNote.Width < 30 Then SmartNote.Width = 30
                If SmartNote.Height < 60 Then SmartNote.Height = 60
                CurrentUserPositionedForms.Add(SmartNote)
            Else
                ' Stacking: each new note goes directly above the last (same X, Y minus its
                ' height). When that is above the screen top, it moves one note width left and
                ' back to the first note's Y. Example: last note at (800,100), height 150, width
                ' 200, first note at Y 400 gives Y -50, so the new note goes to (600,400).
                If CurrentDefaultPlacedForms.Count > 0 Then
                    Dim LocX As Integer = CType(CurrentDefaultPlacedForms(CurrentDefaultPlacedForms.Count - 1), frmBaseNote).Location.X
                    Dim LocY As Integer = CType(CurrentDefaultPlacedForms(CurrentDefaultPlacedForms.Count - 1), frmBaseNote).Location.Y - CType(CurrentDefaultPlacedForms(CurrentDefaultPlacedForms.Count - 1), frmBaseNote).Height
                    If LocY < 0 Then
                        LocX = CType(CurrentDefaultPlacedForms(CurrentDefaultPlacedForms.Count - 1), frmBaseNote).Location.X - CType(CurrentDefaultPlacedForms(CurrentDefaultPlacedForms.Count - 1), frmBaseNote).Width
                        LocY = CType(CurrentDefaultPlacedForms(0), frmBaseNote).Location.Y
                    End If
                    ' If the column shift pushed X below zero, X becomes the first note's X minus
                    ' half its width.
                    If LocX < 0 Then LocX = CType(CurrentDefaultPlacedForms(0), frmBaseNote).Location.X - (CType(CurrentDefaultPlacedForms(0), frmBaseNote).Width / 2)
                    SmartNote.Location = New Point(LocX, LocY)
                End If
                ' The first default-placed note keeps the position frmBaseNote gives itself.
                CurrentDefaultPlacedForms.Add(SmartNote)
            End If
            ' Color1 and Color2 give the gradient and the footer shows the rule's Key.
            SmartNote.BackColorGradient(row("Color1"), row("Color2"))
            SmartNote.FooterText = row("Key")
        Catch exp As Exception
            LogError.Write(exp, "CreateNote")
        End Try
    End Sub

    ''' <summary>
    ''' Maps a named date range to its start instant, matching names case-insensitively. Other text
    ''' is tried as a day offset from today, then as a date string, and finally falls back to the
    ''' fixed 1753 date. Nothing returns DateTime.MinValue.
    ''' </summary>
    Private Function GetFilterStartDate(ByVal DateType As String) As DateTime
        Try
            If DateType Is Nothing Then
                GetFilterStartDate = DateTime.MinValue
            Else
                Dim MaxDate As String = "1/1/1753 12:00:00 AM"
                Dim MinDate As String = "1/1/9999 11:59:59 PM"

                Select Case DateType.ToString.ToUpper
                    Case "Today".ToUpper
                        ' Today starts one millisecond before midnight, so a strictly-greater test
                        ' still includes an item at exactly midnight.
                        GetFilterStartDate = Date.Today.AddMilliseconds(-1)
                    Case "Tomorrow".ToUpper
                        GetFilterStartDate = Date.Today.AddDays(1)
                    Case "Yesterday".ToUpper
                        GetFilterStartDate = Date.Today.AddDays(-1)
                    Case "Past".ToUpper
                        ' Past and Today and Past start at the fixed 1753 date; in
                        ' GetFilterEndDate, Past ends at today's midnight and Today and Past one
                        ' tick before tomorrow.
                        GetFilterStartDate = DateTime.Parse(MaxDate)
                    Case "Future".ToUpper
                        GetFilterStartDate = Date.Today.AddDays(1)
                    Case "Today and Future".ToUpper
                        GetFilterStartDate = Date.Today
                    Case "Today and Past".ToUpper
                        GetFilterStartDate = DateTime.Parse(MaxDate)
                    Case "Today and Last 7 days".ToUpper
                        ' Seven days back minus one tick: on the 17th this gives the last tick of
                        ' the 9th, so the whole of the 10th onwards is included.
                        GetFilterStartDate = Date.Today.AddDays(-7).Subtract(New TimeSpan(1))
                    Case "Today and Last 30 days".ToUpper
                        GetFilterStartDate = Date.Today.AddDays(-30).Subtract(New TimeSpan(1))
                    Case "Last Week".ToUpper
                        ' DayOfWeek counts Sunday as 0, so this is the Sunday of the current week
                        ' minus seven days. On Wednesday the 17th, DayOfWeek is 3, the week's
                        ' Sunday is the 14th, and the result is Sunday the 7th at midnight.
                        GetFilterStartDate = Date.Today.AddDays(0 - Date.Today.DayOfWeek).AddDays(-7)
                    Case "Last Month".ToUpper
                        ' First of the previous month at midnight; GetFilterEndDate ends the same
                        ' range at the first of this month.
                        GetFilterStartDate = New DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, 1).AddMonths(-1)
                    Case "Current Week".ToUpper
                        GetFilterStartDate = Date.Today.AddDays(0 - Date.Today.DayOfWeek)
                    Case "Current Month".ToUpper
                        GetFilterStartDate = New DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, 1)
                    Case "Next Week".ToUpper
                        GetFilterStartDate = Date.Today.AddDays(0 - Date.Today.DayOfWeek).AddDays(7)
                    Case "Next Month".ToUpper
                        GetFilterStartDate = New DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, 1).AddMonths(1)
                    Case Else
                        Try
                            ' AddDays on a string relies on late-bound conversion: -3 gives three
                            ' days ago at midnight. Non-numeric text throws and is tried with
                            ' DateTime.Parse, and unparsable text ends at the 1753 date.
                            GetFilterStartDate = Now.Date.AddDays(DateType)
                        Catch ex As Exception
                            Try
                                GetFilterStartDate = DateTime.Parse(DateType)
                            Catch exxx As Exception
                                GetFilterStartDate = DateTime.Parse(MaxDate)
                            End Try
                        End Try
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "GetFilterStartDate")
        End Try
    End Function
    ''' <summary>
    ''' End-instant counterpart of GetFilterStartDate. Single-day ranges end one tick before the
    ''' next midnight. Nothing gives 1 Jan 1753, and unknown text is tried as a day offset, then as
    ''' a date, each ending one tick before the following midnight, before falling back to the 9999
    ''' date.
    ''' </summary>
    Private Function GetFilterEndDate(ByVal DateType As String) As DateTime
        Try
            Select Case DateType
                ' Case Nothing also matches the empty string, because VB string comparison treats
                ' an empty string as equal to Nothing.
                Case Nothing
                    GetFilterEndDate = #1/1/1753#
                Case Else
                    Dim MaxDate As DateTime = "1/1/1753 12:00:00 AM"
                    Dim MinDate As DateTime = "1/1/9999 11:59:59 PM"

                    Select Case DateType.ToString.ToUpper
                        Case "Today".ToUpper
                            ' Today ends one tick before tomorrow's midnight: on the 17th,
                            ' 23:59:59.9999999 of the 17th.
                            GetFilterEndDate = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                        Case "Tomorrow".ToUpper
                            GetFilterEndDate = Date.Today.AddDays(2).Subtract(New TimeSpan(1))
                        Case "Yesterday".ToUpper
                            GetFilterEndDate = Date.Today.Subtract(New TimeSpan(1))
                        Case "Past".ToUpper
                            GetFilterEndDate = Date.Today
                        Case "Future".ToUpper
                            GetFilterEndDate = MinDate
                        Case "Today and Future".ToUpper
                            GetFilterEndDate = MinDate
                        Case "Today and Past".ToUpper
                            GetFilterEndDate = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                        Case "Today and Last 7 days".ToUpper
                            GetFilterEndDate = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                        Case "Today and Last 30 days".ToUpper
                            GetFilterEndDate = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                        Case "Last Week".ToUpper
                            ' On Wednesday the 17th, 7 minus 3 adds four days to the 21st, then
                            ' seven are taken off, giving this week's Sunday the 14th at midnight;
                            ' with the start of the 7th, Last Week spans the 7th to the 14th.
                            GetFilterEndDate = Date.Today.AddDays(7 - Date.Today.DayOfWeek).AddDays(-7)
                        Case "Last Month".ToUpper
                            GetFilterEndDate = New DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, 1)
                        Case "Current Week".ToUpper
                            GetFilterEndDate = Date.Today.AddDays(7 - Date.Today.DayOfWeek)
                        Case "Current Month".ToUpper
                            GetFilterEndDate = New DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, 1).AddMonths(1)
                        Case "Next Week".ToUpper
                            ' Next Week ends at the week's Sunday plus fourteen days, seven days
                            ' after its start in GetFilterStartDate.
                            GetFilterEndDate = Date.Today.AddDays(0 - Date.Today.DayOfWeek).AddDays(14)
                        Case "Next Month".ToUpper
                            ' Next Month ends one second before the first day of the month after
                            ' next.
                            GetFilterEndDate = New DateTime(System.DateTime.Now.Year, System.DateTime.Now.Month, 1).AddMonths(2).AddSeconds(-1)
                        Case Else
                            Try
                                ' A numeric string is a day offset, and the range ends one tick
                                ' before the day after it, so 2 ends at the last tick of the day
                                ' after tomorrow.
                                GetFilterEndDate = Now.Date.AddDays(DateType).AddDays(1).Subtract(New TimeSpan(1))
                            Catch ex As Exception
                                Try
                                    GetFilterEndDate = DateTime.Parse(DateType).AddDays(1).Subtract(New TimeSpan(1))
                                Catch exxx As Exception
                                    GetFilterEndDate = DateTime.Parse(MinDate)
                                End Try
                            End Try
                    End Select
            End Select
        Catch ex As Exception
            LogError.Write(ex, "GetFilterStartDate")
        End Try
    End Function

#Region "FilterString Condition"

    ''' <summary>
    ''' Converts a Janus condition tree into SQL WHERE text. A leaf with a field adds a space, the
    ''' field key and an operator clause. Children are appended recursively, each prefixed by its
    ''' logical operator in upper case. On error it logs and returns an empty string.
    ''' </summary>
    Private Function GetFilterCondition(ByVal con As Janus.Data.IJanusCondition) As String
        Try
            Dim RtnString As String = ""
            Dim sCondition As String = ""

            Dim itemValue As Boolean = False
            If Not con Is Nothing Then
                If Not con.Field Is Nothing Then
                    'ignore comparing items for starting with blank, so don't do anything
                    Dim ConItem As String = ""
                    If Not con.Value1 Is Nothing Then
                        ConItem = con.Value1.ToString
                    End If
                    RtnString &= " " & con.Field.Key

                    If con.Field.DataTypeCode = TypeCode.DateTime Then
                        itemValue = True
                    Else
                        itemValue = False
                    End If

                    If itemValue Then
                        Dim month As Long = 0
                        If Not con.Value1 Is Nothing AndAlso con.Value1.ToString <> "" Then
                            ' Dates become a day count from 1 Jan 1900, which SQL Server's cast of
                            ' an integer to datetime counts from as well. Example: 3 Jan 1900
                            ' gives 2, and cast(2 as datetime) is that same date.
                            month = DateDiff("d", #1/1/1900#, Date.Parse(con.Value1.ToString))
                        End If

                        ' For date fields the text operators BeginsWith, EndsWith and Contains all
                        ' become equality, and NotContains becomes inequality.
                        If con.ConditionOperator = Janus.Data.ConditionOperator.BeginsWith Or _
                            con.ConditionOperator = Janus.Data.ConditionOperator.EndsWith Or _
                            con.ConditionOperator = Janus.Data.ConditionOperator.Contains Or _
                            con.ConditionOperator = Janus.Data.ConditionOperator.Equal Then

                            RtnString &= "=cast(" & month.ToString & " as datetime)"

                        ElseIf con.ConditionOperator = Janus.Data.ConditionOperator.NotContains Or _
                            con.ConditionOperator = Janus.Data.ConditionOperator.NotEqual Then

                            RtnString &= "<>cast(" & month.ToString & " as datetime)"

                        ElseIf con.ConditionOperator = Janus.Data.ConditionOperator.GreaterThan Then
                            RtnString &= ">cast(" & month.ToString & " as datetime)"
                        ElseIf con.ConditionOperator = Janus.Data.ConditionOperator.GreaterThanOrEqualTo Then
                            RtnString &= ">=cast(" & month.ToString & " as datetime)"
                        ElseIf con.ConditionOperator = Janus.Data.ConditionOperator.LessThan Then
                            RtnString &= "<cast(" & month.ToString & " as datetime)"
                        ElseIf con.ConditionOperator = Janus.Data.ConditionOperator.LessThanOrEqualTo Then
                            RtnString &= "<=cast(" & month.ToString & " as datetime)"
                        ElseIf con.ConditionOperator = Janus.Data.ConditionOperator.IsNull Then
                            RtnString &= " Is Null "
                        ElseIf con.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Then
                            RtnString &= " Is not Null "
                        End If
                    Else

                        ' Text values have single quotes doubled before being put in quotes.
                        ' Example: field Name, BeginsWith, value a'b gives  Name like 'a''b%'.
                        If con.ConditionOperator = Janus.Data.ConditionOperator.BeginsWith Then
                            RtnString &= " like '" & ConItem.Replace("'", "''") & "%'"

                        ElseIf con.ConditionOperator = Janus.Data.ConditionOperator.EndsWith Then
                            RtnString &= " like '%" & ConItem.Replace("'", "''") & "'"

                        ElseIf con.ConditionOperator = Janus.Data.ConditionOperator.Contains Then
                            RtnString &= " like '%" & ConItem.Replace("'", "''") & "%'"

                        ElseIf con.ConditionOperator = Janus.Data.ConditionOperator.NotContains Then
                            RtnString &= " not like '%" & ConItem.Replace("'", "''") & "%'"
                        ElseIf con.ConditionOperator = Janus.Data.ConditionOperator.Equal Then
                            RtnString &= "='" & ConItem.Replace("'", "''") & "'"

                        ElseIf con.ConditionOperator = Janus.Data.ConditionOperator.NotEqual Then
                            RtnString &= "<> '" & ConItem.Replace("'", "''") & "'"
                        ElseIf con.ConditionOperator = Janus.Data.ConditionOperator.GreaterThan Then
                            RtnString &= " > '" & ConItem.Replace("'", "''") & "'"
                        ElseIf con.ConditionOperator = Janus.Data.ConditionOperator.GreaterThanOrEqualTo Then
                            RtnString &= " >= '" & ConItem.Replace("'", "''") & "'"
                        ElseIf con.ConditionOperator = Janus.Data.ConditionOperator.LessThan Then
                            RtnString &= " < '" & ConItem.Replace("'", "''") & "'"
                        ElseIf con.ConditionOperator = Janus.Data.ConditionOperator.LessThanOrEqualTo Then
                            RtnString &= " <= '" & ConItem.Replace("'", "''") & "'"
                        ElseIf con.ConditionOperator = Janus.Data.ConditionOperator.IsNull Then
                            ' IsNull and NotIsNull replace the string built so far, which at this
                            ' point holds only the leading field key, so blank text also counts as
                            ' null through isnull with an empty default.
                            RtnString = " isnull(" & con.Field.Key & ",'')=''"
                        ElseIf con.ConditionOperator = Janus.Data.ConditionOperator.NotIsNull Then
                            RtnString = " isnull(" & con.Field.Key & ",'')<>''"
                        End If

                    End If
                End If


                ' Child conditions are handled even when this node has no field of its own, so a
                ' pure grouping node yields only its children's text.
                If con.Conditions.Count > 0 Then
                    For Each ccon As Janus.Data.IJanusCondition In con.Conditions
                        ' A child with no logical operator is set to OR in place, which also
                        ' changes the condition object the caller passed in.
                        If ccon.LogicalOperator = Janus.Data.LogicalOperator.None Then
                            ccon.LogicalOperator = Janus.Data.LogicalOperator.Or
                        End If
                        ' Children that have children of their own are wrapped in parentheses so
                        ' nested groups keep their grouping in the SQL.
                        If ccon.Conditions.Count > 0 Then
                            sCondition = "("
                        Else
                            sCondition = ""
                        End If
                        sCondition &= GetFilterCondition(ccon)
                        If ccon.Conditions.Count > 0 Then
                            sCondition &= ")"
                        End If

                        ' An empty child result adds nothing, so no operator is appended without a
                        ' clause after it.
                        If sCondition <> "" Then
                            RtnString &= " " & ccon.LogicalOperator.ToString.ToUpper & " "
                            RtnString &= sCondition
                        End If
                    Next
                End If

            End If
            Return RtnString
        Catch Exp As Exception
            LogError.Write(Exp, "GetFilterCondition")
        End Try
        Return String.Empty

    End Function

#End Region

    ''' <summary>
    ''' Runs when any note editor opens; only forms for the Stickies table are handled. The form is
    ''' made invisible with opacity 0 and added to CurrentManualNotesForms so ShowNotes reveals it
    ''' later, and the note's saved colours, position and size are applied.
    ''' </summary>
    Private Sub ToolkitEvent_frmSubEntityItemEditSmartNotesOpen(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim SmartNote = CType(sender, frmSubEntityItemEditSmartNotes)
            If SmartNote.GetEntityName().ToUpper = SmartNotesCustomTableName.ToUpper Then
                SmartNote.visible = False
                SmartNote.Opacity = 0
                CurrentManualNotesForms.Add(SmartNote)
                Dim CustomEntity As CustomSubEntityGallanex = SmartNote.GetEntityItem
                ' Both colour fields must hold values before the gradient is applied; otherwise
                ' the form keeps its default colours.
                If Not CustomSubEntity.GetFieldDescriptorByANYString("NoteColor1", EntityManagerSmartNotes).GetValue(CustomEntity) = Nothing And Not CustomSubEntity.GetFieldDescriptorByANYString("NoteColor2", EntityManagerSmartNotes).GetValue(CustomEntity) Is Nothing Then
                    SmartNote.BackColorGradient(CustomSubEntity.GetFieldDescriptorByANYString("NoteColor1", EntityManagerSmartNotes).GetValue(CustomEntity), CustomSubEntity.GetFieldDescriptorByANYString("NoteColor2", EntityManagerSmartNotes).GetValue(CustomEntity))
                End If

                ' Fields are read into integers, so a stored Nothing becomes 0, which the checks
                ' below treat as no saved value.
                Dim LocX As Integer = CustomSubEntity.GetFieldDescriptorByANYString("NotePositionX", EntityManagerSmartNotes).GetValue(CustomEntity)
                Dim LocY As Integer = CustomSubEntity.GetFieldDescriptorByANYString("NotePositionY", EntityManagerSmartNotes).GetValue(CustomEntity)
                Dim Width As Integer = CustomSubEntity.GetFieldDescriptorByANYString("NoteWidth", EntityManagerSmartNotes).GetValue(CustomEntity)
                Dim Height As Integer = CustomSubEntity.GetFieldDescriptorByANYString("NoteHeight", EntityManagerSmartNotes).GetValue(CustomEntity)
                If LocX <> 0 And LocY <> 0 Then
                    ' Position is applied only when X and Y are both non-zero. Turning off
                    ' RememberLastPosition and using a Manual start lets the saved location win
                    ' over the form's own placement.
                    SmartNote.RememberLastPosition = False
                    SmartNote.StartPosition = FormStartPosition.Manual
                    SmartNote.Location = New Point(LocX, LocY)
                End If
                ' Size is applied only when width and height are both non-zero.
                If Width <> 0 And Height <> 0 Then
                    SmartNote.Size = New Size(Width, Height)
                End If
            End If
        Catch exp As Exception
            LogError.Write(exp, "ToolkitEvent_frmSubEntityItemEditSmartNotesOpen")
        End Try


    End Sub
    ''' <summary>
    ''' Writes a stored note's appearance back to its record when its editor closes; DockNotes also
    ''' calls it directly. Colours are always set as ARGB integers, but position and size are set
    ''' only while undocked, and Update runs only then, when DialogResult is not Ignore and
    ''' LastModified is not the default date.
    ''' </summary>
    Private Sub ToolkitEvent_frmSubEntityItemEditSmartNotesClose(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim SmartNote As frmSubEntityItemEditSmartNotes
            SmartNote = CType(sender, frmSubEntityItemEditSmartNotes)
            If SmartNote.GetEntityName().ToUpper = SmartNotesCustomTableName.ToUpper Then
                Dim CustomEntity As CustomSubEntityGallanex = SmartNote.GetEntityItem
                If Not CustomEntity Is Nothing Then
                    ' Removing the ID lets the next Show*ManualNotes call open this note again.
                    CurrentNotesOpenIDs.Remove(CustomEntity.ID)
                    CustomSubEntity.GetFieldDescriptorByANYString("NoteColor1", EntityManagerSmartNotes).SetValue(CustomEntity, SmartNote.BackColor1.ToArgb)
                    CustomSubEntity.GetFieldDescriptorByANYString("NoteColor2", EntityManagerSmartNotes).SetValue(CustomEntity, SmartNote.BackColor2.ToArgb)
                    ' ColorInList receives the first gradient colour as an Int32 ARGB value.
                    CustomSubEntity.GetFieldDescriptorByANYString("ColorInList", EntityManagerSmartNotes).SetValue(CustomEntity, Convert.ToInt32(SmartNote.BackColor1.ToArgb))
                    If SmartNote.isDocked = False Then
                        CustomSubEntity.GetFieldDescriptorByANYString("NotePositionX", EntityManagerSmartNotes).SetValue(CustomEntity, SmartNote.Location.X)
                        CustomSubEntity.GetFieldDescriptorByANYString("NotePositionY", EntityManagerSmartNotes).SetValue(CustomEntity, SmartNote.Location.Y)
                        CustomSubEntity.GetFieldDescriptorByANYString("NoteWidth", EntityManagerSmartNotes).SetValue(CustomEntity, SmartNote.Size.Width)
                        CustomSubEntity.GetFieldDescriptorByANYString("NoteHeight", EntityManagerSmartNotes).SetValue(CustomEntity, SmartNote.Size.Height)
                        If SmartNote.DialogResult <> DialogResult.Ignore Then
                            If CustomEntity.LastModified <> Nothing Then
                                CustomEntity.Update()
                            End If
                        End If
                    End If
                End If

            End If
        Catch exp As Exception
            LogError.Write(exp, "ToolkitEvent_frmSubEntityItemEditSmartNotesClose")
        End Try
    End Sub

    ''' <summary>
    ''' Calls RemoveHandlers first so a repeated logon does not attach handlers twice. Subscribes to
    ''' the view change, the host's contact, company and group changes, and the button events of
    ''' both note form classes.
    ''' </summary>
    Public Sub AddHandlers()
        RemoveHandlers()
        Try

            AddHandler Gallanex.Common.Toolkit.Views.ViewChanged, AddressOf ACTAPP_CurrentViewChanged
            AddHandler HostApplication.CurrentCompanyChanged, AddressOf HostApplication_CurrentCompanyChanged
            AddHandler HostApplication.CurrentContactChanged, AddressOf HostApplication_CurrentContactChanged
            AddHandler HostApplication.CurrentGroupChanged, AddressOf HostApplication_CurrentGroupChanged


            ' The opportunity event is attached through reflection: its EventInfo is found by name
            ' on the host's ActApplication type, a delegate to the private instance handler is
            ' built and added. Any failure here is ignored, so the other subscriptions below still
            ' run.
            Try
                Dim AppType As System.Type = HostApplication.GetType.Assembly.GetType("Act.UI.ActApplication")
                Dim eventInfo As System.Reflection.EventInfo = AppType.GetEvent("CurrentOpportunityChanged")
                Dim eventMethodInfo As System.Reflection.MethodInfo = GetType(SmartNotesLicense).GetMethod("HostApplication_CurrentOpportunityChanged", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)

                Dim EventType As Type = eventInfo.EventHandlerType
                Dim eventDelegate As [Delegate] = [Delegate].CreateDelegate(EventType, Me, eventMethodInfo)

                Dim [addHandler] As System.Reflection.MethodInfo = eventInfo.GetAddMethod()

                Dim EventParameters() As Object = {eventDelegate}

                [addHandler].Invoke(HostApplication, EventParameters)
            Catch ex As Exception
            End Try
            ' These events are raised on the form classes themselves, so one subscription covers
            ' every note window of that type.
            AddHandler frmSubEntityItemEditSmartNotes.FormOpen, AddressOf ToolkitEvent_frmSubEntityItemEditSmartNotesOpen
            AddHandler frmSubEntityItemEditSmartNotes.FormClose, AddressOf ToolkitEvent_frmSubEntityItemEditSmartNotesClose
            AddHandler frmSubEntityItemEditSmartNotes.BtnNewClick, AddressOf BtnNewClick_Clicked
            AddHandler frmSubEntityItemEditSmartNotes.btnColorClick, AddressOf btnColorClick_Clicked
            AddHandler frmSubEntityItemEditSmartNotes.btnDockAllClick, AddressOf btnDockClick_Clicked
            AddHandler frmSubEntityItemEditSmartNotes.btnUnDockAllClick, AddressOf btnUnDockClick_Clicked
            AddHandler frmSubEntityItemEditSmartNotes.btnHideAllClick, AddressOf btnHideAllClick_Clicked
            AddHandler frmSubEntityItemEditSmartNotes.btnShowAllClick, AddressOf btnShowAllClick_Clicked
            AddHandler frmBaseNote.btnUnDockAllClick, AddressOf btnUnDockClick_Clicked
            AddHandler frmBaseNote.btnDockAllClick, AddressOf btnDockClick_Clicked
            AddHandler frmBaseNote.btnHideAllClick, AddressOf btnHideAllClick_Clicked
            AddHandler frmBaseNote.btnShowAllClick, AddressOf btnShowAllClick_Clicked


        Catch exp As Exception
            LogError.Write(exp, "AddHandlers")
        End Try
    End Sub
    ''' <summary>
    ''' Detaches what AddHandlers attached directly; removing a handler that was never attached has
    ''' no effect, so this can run before the first AddHandlers.
    ''' </summary>
    Public Sub RemoveHandlers()
        Try
            RemoveHandler Gallanex.Common.Toolkit.Views.ViewChanged, AddressOf ACTAPP_CurrentViewChanged
            RemoveHandler HostApplication.CurrentCompanyChanged, AddressOf HostApplication_CurrentCompanyChanged
            RemoveHandler HostApplication.CurrentContactChanged, AddressOf HostApplication_CurrentContactChanged
            RemoveHandler HostApplication.CurrentGroupChanged, AddressOf HostApplication_CurrentGroupChanged


            RemoveHandler frmSubEntityItemEditSmartNotes.FormOpen, AddressOf ToolkitEvent_frmSubEntityItemEditSmartNotesOpen
            RemoveHandler frmSubEntityItemEditSmartNotes.FormClose, AddressOf ToolkitEvent_frmSubEntityItemEditSmartNotesClose
            RemoveHandler frmSubEntityItemEditSmartNotes.BtnNewClick, AddressOf BtnNewClick_Clicked
            RemoveHandler frmSubEntityItemEditSmartNotes.btnColorClick, AddressOf btnColorClick_Clicked
            RemoveHandler frmSubEntityItemEditSmartNotes.btnDockAllClick, AddressOf btnDockClick_Clicked
            RemoveHandler frmSubEntityItemEditSmartNotes.btnUnDockAllClick, AddressOf btnUnDockClick_Clicked
            RemoveHandler frmSubEntityItemEditSmartNotes.btnHideAllClick, AddressOf btnHideAllClick_Clicked
            RemoveHandler frmSubEntityItemEditSmartNotes.btnShowAllClick, AddressOf btnShowAllClick_Clicked
            RemoveHandler frmBaseNote.btnUnDockAllClick, AddressOf btnUnDockClick_Clicked
            RemoveHandler frmBaseNote.btnDockAllClick, AddressOf btnDockClick_Clicked
            RemoveHandler frmBaseNote.btnHideAllClick, AddressOf btnHideAllClick_Clicked
            RemoveHandler frmBaseNote.btnShowAllClick, AddressOf btnShowAllClick_Clicked


        Catch exp As Exception
            LogError.Write(exp, "RemoveHandlers")
        End Try
    End Sub
    ''' <summary>
    ''' Forces the current detail view's handler to reload by clearing its stored ID first; other
    ''' views do nothing. Used by the Show all notes menu and after the about dialog.
    ''' </summary>
    Private Sub ReOpenNotes()
        Try
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    CurrentContactID = Nothing
                    HostApplication_CurrentContactChanged(HostApplication, New EventArgs)
                Case "Act.UI.ICompanyDetailView"
                    CurrentCompanyID = Nothing
                    HostApplication_CurrentCompanyChanged(HostApplication, New EventArgs)
                Case "Act.UI.IGroupDetailView"
                    CurrentGroupID = Nothing
                    HostApplication_CurrentGroupChanged(HostApplication, New EventArgs)
                Case "Act.UI.IOpportunityDetailView"
                    CurrentOpportunityID = Nothing
                    HostApplication_CurrentOpportunityChanged(HostApplication, New EventArgs)
            End Select
        Catch exp As Exception
            LogError.Write(exp, "ReOpenNotes")
        End Try
    End Sub
    Private Sub OpenNotes()
        ShowNotes()
    End Sub
    ''' <summary>
    ''' Closes notes and reloads preferences before the about dialog and again after it, then
    ''' reopens notes. In Expired or Unregistered mode a notice is shown first, and the dialog still
    ''' opens.
    ''' </summary>
    Private Sub OpenAbout()
        Try
            CloseNotes()
            LoadPreferences()
            If ProductMode = Mode.Expired Or ProductMode = Mode.Unregistered Then
                Dim strMessage As String = "Smart Notes for Sage ACT! trial has expired."
                MessageBox.Show(strMessage, "Smart Notes for ACT!", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' The dialog receives the current rule dataset and both preference objects; the
            ' LoadPreferences call afterwards replaces them with fresh copies read from file.
            Dim AboutForm As New frmAboutSmartNotes(HostApplication, HostFramework, GallanexEnumorators.PluginMode.SmartNotes, Nothing, ProductMode, GallanexEnumorators.ApplicationMode.Plugin, String.Empty, String.Empty, PreferencesDIT, PreferencesSNFA, oDSSmartRules)

            AboutForm.ShowDialog()
            LoadPreferences()
            ReOpenNotes()

        Catch exp As Exception
            LogError.Write(exp, "OpenAbout")
        End Try
    End Sub
    ''' <summary>
    ''' Routes the editor's New button through the same path as the toolbar button.
    ''' </summary>
    Private Sub BtnNewClick_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        BigEasyButton_Clicked("")
    End Sub

    ''' <summary>
    ''' Raises AddNote with default args, so creation always goes through CreateaNewSmartNote.
    ''' </summary>
    Private Sub BigEasyButton_Clicked(ByVal Command As String)
        RaiseEvent AddNote(New Gallanex.Common.Classes.CreateNoteEventArgs)

    End Sub

    ''' <summary>
    ''' Clearing CurrentContactID gets past the unchanged-contact check; this path always uses the
    ''' contact handler, whatever view is current.
    ''' </summary>
    Private Sub btnShowAllClick_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Try
            'Reset contacts so that we can bypass the first checkee
            CurrentContactID = Nothing
            HostApplication_CurrentContactChanged(HostApplication, Nothing)
        Catch exp As Exception
            LogError.Write(exp, "btnShowAllClick_Clicked")
        End Try
    End Sub
    Private Sub btnDockClick_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        DockNotes()
    End Sub
    Private Sub btnUnDockClick_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        UnDockNotes()
    End Sub
    Private Sub btnHideAllClick_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        HideNotes()
    End Sub
    Private Sub btnColorClick_Clicked(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    ''' <summary>
    ''' Shows a note straight from CreateNoteEventArgs, with no stored record or rule behind it. It
    ''' builds its own preferences object, applies the same bounds rule and minimum size as
    ''' CreateNote, otherwise stacks the note, and shows it at once owned by the host window.
    ''' Exceptions go to the caller.
    ''' </summary>
    Public Shared Sub DisplayNote(ByVal e As Gallanex.Common.Classes.CreateNoteEventArgs)
        Try
            ' HostFramework is set only in OnLoad, so calling this before the plugin is loaded
            ' throws with a message.
            If HostFramework Is Nothing Then
                Throw New Exception("ACT! must be running to create a new note.")
            End If
            Dim Preferences As New Preferences_SmartNotes(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.UI.SmartNotes\", _
                                                                      HostFramework.SupplementalFileManager.Workgroup.Path.ToString)


            Dim SmartNote As New frmBaseNote(e.Secondstillfade, Preferences)
            SmartNote.NoteRTF = e.NoteText

            If e.Top > 0 And e.Left > 0 And e.Width > 0 And e.Height > 0 Then
                SmartNote.SetBounds(e.Left, e.Top, e.Width, e.Height)
                If SmartNote.Width < 30 Then SmartNote.Width = 30
                If SmartNote.Height < 60 Then SmartNote.Height = 60
                CurrentUserPositionedForms.Add(SmartNote)

            Else
                ' Stacks against CurrentUserPositionedForms, using the same above-then-left rule
                ' as CreateNote, because this shared method cannot reach the instance's
                ' default-placed list.
                If CurrentUserPositionedForms.Count > 0 Then
                    Dim LocX As Integer = CType(CurrentUserPositionedForms(CurrentUserPositionedForms.Count - 1), frmBaseNote).Location.X
                    Dim LocY As Integer = CType(CurrentUserPositionedForms(CurrentUserPositionedForms.Count - 1), frmBaseNote).Location.Y - CType(CurrentUserPositionedForms(CurrentUserPositionedForms.Count - 1), frmBaseNote).Height

                    If LocY < 0 Then
                        LocX = CType(CurrentUserPositionedForms(CurrentUserPositionedForms.Count - 1), frmBaseNote).Location.X - CType(CurrentUserPositionedForms(CurrentUserPositionedForms.Count - 1), frmBaseNote).Width
                        LocY = CType(CurrentUserPositionedForms(0), frmBaseNote).Location.Y
                    End If
                    If LocX < 0 Then LocX = CType(CurrentUserPositionedForms(0), frmBaseNote).Location.X - (CType(CurrentUserPositionedForms(0), frmBaseNote).Width / 2)
                    SmartNote.Location = New Point(LocX, LocY)

                End If
                CurrentUserPositionedForms.Add(SmartNote)
            End If

            ' With no gradient colour given, Color's default, the back colour is used for both
            ' ends, giving a flat fill.
            SmartNote.BackColorGradient(e.BackColor, IIf(e.BackColorGradient <> Nothing, e.BackColorGradient, e.BackColor))
            SmartNote.FooterText = e.FooterText
            SmartNote.Show(SmartNotesLicense.HostApplication)
        Catch exp As Exception
            Throw exp
        End Try
    End Sub

    ''' <summary>
    ''' Handles AddNote. In DemoMode or Registered with the custom tables present, builds view
    ''' preferences for the Stickies table, binds the current contact's notes, picks the record list
    ''' the new note links to from the current view, raises CreateNoteEvent, then opens the editor
    ''' or updates the current item. Otherwise it offers table setup, shows a privilege message, or
    ''' reports an expired trial.
    ''' </summary>
    Friend Sub CreateaNewSmartNote(ByVal CreateNoteEventArgs As Gallanex.Common.Classes.CreateNoteEventArgs)
        Try

            If ProductMode = Mode.DemoMode Or ProductMode = Mode.Registered Then
                ' The one-argument overload serves as a yes/no check, as in LoadPreferences.
                If CustomTables.SmartNotesCustomTablesInstalled(HostFramework) = True Then
                    Dim AppFilePath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\Gallanex.UI.Toolkit\"
                    Dim FileName As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString

                    ' Toolkit preferences come from the personal-documents Toolkit folder plus the
                    ' workgroup path; SharedPreferences equal to TRUE selects shared view
                    ' preferences.
                    PreferencesDIT = New Preferences_Impact(AppFilePath, FileName)
                    PreferencesEntity = New Preferences_View(AppFilePath,
                                                                  FileName,
                                                                  HostFramework.CurrentDatabase,
                                                                  SmartNotesCustomTableName,
                                                                  IIf(PreferencesDIT.SharedPreferences = ("TRUE"), True, False),
                                                                  String.Empty)

                    ' EntityList always holds the current contact's notes, whatever record the new
                    ' note will be linked to.
                    EntityList = CustomSubEntity.GetEntityList(EntityManagerSmartNotes, HostApplication.ApplicationState.CurrentContact, Nothing, Nothing)
                    EntityBindingSource = New BindingSource()
                    EntityBindingSource.DataSource = EntityList

                    Dim ctcList As ContactList = Nothing
                    Dim coList As CompanyList = Nothing
                    Dim grpList As GroupList = Nothing
                    Dim oppList As OpportunityList = Nothing

                    ' Usually only one list is filled from the view. Daily, monthly, weekly,
                    ' dashboard, email, custom, internet and report views set none, which the
                    ' fallback below handles; unlisted views use the current contact.
                    Select Case HostApplication.CurrentViewName
                        Case "Act.UI.ICalendarViewDaily"
                        Case "Act.UI.ICalendarViewMonthly", "Act.UI.ICalendarView", "Act.UI.ICalendarViewWeekly"
                        Case "Act.UI.ICalendarViewWorkWeek"
                            If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then ctcList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                        Case "Act.UI.ICompanyDetailView", "Act.UI.ICompanyListView"
                            If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then coList = HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany)

                        Case "Act.UI.IContactDetailView", "Act.UI.IContactListView"
                            If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then ctcList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)

                        Case "Gallanex.UI.iCustomView"
                        Case "Act.UI.DashboardViewName"
                        Case "Act.UI.IEmailView"

                        Case "Act.UI.IGroupDetailView", "Act.UI.IGroupListView"
                            If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then grpList = HostFramework.Groups.GetGroupAsGroupList(HostApplication.ApplicationState.CurrentGroup)
                        Case "Act.UI.IInternetServicesView"
                        Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"

                            Dim CurrentOpportunity As Opportunity = Nothing
                            If System.Reflection.Assembly.GetEntryAssembly.GetName.Version > New Version(12, 0, 0, 0) Then
                                CurrentOpportunity = CallByName(HostApplication.ApplicationState, "CurrentOpportunity", CallType.Method)
                            End If

                            If CurrentOpportunity IsNot Nothing Then oppList = HostFramework.Opportunities.GetOpportunities(New Guid() {CurrentOpportunity.ID}, Nothing)

                        Case "Act.UI.IReportListView", "Act.UI.IReportListView"
                        Case "Act.UI.IResourceView"
                            If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then ctcList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                        Case Else
                            If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then ctcList = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                    End Select
                    ' With no list chosen, the note links to the user's own contact record.
                    If ctcList Is Nothing And coList Is Nothing And grpList Is Nothing And oppList Is Nothing Then ctcList = HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord)

                    RaiseEvent CreateNoteEvent(CreateNoteEventArgs)
                    ' OpenNote False skips the editor and calls Update on the binding source's
                    ' current item, which is the first of the current contact's notes when one
                    ' exists.
                    If CreateNoteEventArgs.OpenNote Then
                        SubEntityItemAdd(HostApplication,
                                         HostFramework,
                                         GallanexEnumorators.EntityViewMode.FormNoteSmartNotes,
                                         GallanexEnumorators.EntityTabMode.CustomTable,
                                         CreateNoteEventArgs,
                                         EntityManagerSmartNotes.ManagedEntity.Name,
                                         EntityManagerSmartNotes,
                                         EntityBindingSource,
                                         Nothing,
                                         Nothing,
                                         New Janus.Windows.GridEX.GridEX,
                                         ctcList,
                                         coList,
                                         grpList,
                                         oppList,
                                         PreferencesDIT,
                                         PreferencesEntity,
                                         PreferencesSNFA, False)

                    Else
                        EntityBindingSource.Current.Update()
                    End If
                ElseIf ACTData.CanUserModifyDatabase(HostFramework) = True Then
                    ' Calls the overload that takes both preference objects, for users allowed to
                    ' modify the database; no note is created on this pass.
                    CustomTables.SmartNotesCustomTablesInstalled(HostFramework, PreferencesSNFA, PreferencesDIT)
                Else
                    ' IsSubscriber picks between the remote-database message and the
                    ' missing-privilege message.
                    If HostFramework.ActDatabase.IsSubscriber Then
                        MessageBox.Show("You cannot make changes to a remote database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("You do not have privileges to make changes to the database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If
                ' Runs after every DemoMode or Registered outcome, revealing any hidden or
                ' zero-opacity note forms in the three lists.
                ShowNotes()
            Else
                Dim strMessage As String = "Smart Notes for ACT! trial has expired."
                MessageBox.Show(strMessage, "Smart Notes for ACT!", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch exp As Exception
            LogError.Write(exp, "BigEasyButton_Clicked")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds PreferencesSNFA from the personal-documents folder and the workgroup path, reloads
    ''' the rule table from it and records whether the custom tables exist. On error the previous
    ''' rules stay in place.
    ''' </summary>
    Private Sub LoadPreferences()
        Try


            PreferencesSNFA = New Preferences_SmartNotes(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\\" & "Gallanex.UI.SmartNotes\", _
                                                                   HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
            ' The rule dataset is replaced, not merged, so rules removed from the preferences
            ' disappear on the next reload.
            oDSSmartRules = PreferencesSNFA.LoadRules
            ManualNotesEnabled = CustomTables.SmartNotesCustomTablesInstalled(HostFramework)
        Catch Exp As Exception
            LogError.Write(Exp, "LoadPreferences:PreferencesSNFA")
        End Try
    End Sub
    Private Sub SavePreferences()
    End Sub

    ''' <summary>
    ''' Appends one line to a log file in the personal-documents folder. The folder must already
    ''' exist, since FileStream does not create folders. A stream opened in Append mode already sits
    ''' at the end, so the Seek leaves it there.
    ''' </summary>
    Public Shared Sub AppendLog(ByVal LogString As String)
        Dim Path As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Computing\SNFALog.txt"
        Dim fs As New System.IO.FileStream(Path, IO.FileMode.Append, IO.FileAccess.Write)
        Dim sReader As New System.IO.StreamWriter(fs)
        sReader.BaseStream.Seek(0, IO.SeekOrigin.End)
        sReader.WriteLine((LogString))
        sReader.Close()
        ' Breaks into an attached debugger after each write; without a debugger attached nothing
        ' happens.
        If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
    End Sub

    ''' <summary>
    ''' DemoMode has the value 0, so an unassigned ProductMode reads as DemoMode until AfterLogon
    ''' settles it.
    ''' </summary>
    Friend Enum Mode As Integer
        DemoMode = 0
        Registered = 1
        Expired = -1
        Unregistered = -2
    End Enum

End Class
