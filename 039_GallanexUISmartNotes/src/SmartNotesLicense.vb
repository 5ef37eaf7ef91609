' Hosts the sticky-note plugin inside the host CRM application. OnLoad stores the host objects and
' subscribes to logon, logoff and the shared AddNote event. AfterLogon works out the session type,
' resolves a product mode from licence files and registration calls, and wires the record and view
' handlers only for Commercial or NFR. When the current contact, company, group or opportunity
' changes, the matching handler closes every tracked note, opens the record's incomplete stored
' notes, and runs the saved lookup queries named in each rule row, creating one note per matching
' rule. Notes are tracked in three ArrayLists plus a set of open note IDs, which CloseNotes,
' HideNotes, ShowNotes, DockNotes and UnDockNotes all walk. Forms are created hidden and appear
' only when ShowNotes runs, so the record handlers and CreateaNewSmartNote end with a ShowNotes
' call.
Option Explicit On

Imports Act.Framework

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.SmartNotes
Imports Util = Gallanex.Common.Utilities.GallanexEnumorators


''' <summary>
''' Implements the host's plugin interface. Per-session state lives in instance fields, while the
''' host objects, the user-positioned form list and the AddNote event are Shared so that the Shared
''' CreateNote overloads and DisplayNote can reach them without an instance.
''' </summary>
Public Class SmartNotesLicense
    Implements Act.UI.IPlugin

    ''' <summary>
    ''' Signature shared by AddNote and CreateNoteEvent. The argument object carries the note text,
    ''' placement, colours and whether to open an editor, and CreateNoteEvent subscribers receive
    ''' the same instance that CreateaNewSmartNote reads afterwards.
    ''' </summary>
    Public Delegate Sub CreateNoteEventHandler(ByVal e As CreateNoteEventArgs)

    ''' <summary>
    ''' Built once from the host's startup folder when the type initialises, so it follows wherever
    ''' the host executable runs from.
    ''' </summary>
    Friend Shared SideKickFilePath As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex.UI.SideKick.v3.exe"

    ''' <summary>
    ''' Used to resolve the entity manager and, upper-cased, by the form open and close handlers to
    ''' decide whether an editor form belongs to this plugin; changing it changes which forms those
    ''' handlers adopt.
    ''' </summary>
    Friend Shared SmartNotesCustomTableName As String = "Stickies"
    Friend Shared SmartNotesCustomTableDisplayName As String = "Stickies"

    ''' <summary>
    ''' Raised by the Shared CreateNote overloads and by the toolbar command. OnLoad subscribes
    ''' CreateaNewSmartNote, so a raise before OnLoad has run reaches no handler and does nothing.
    ''' </summary>
    Public Shared Event AddNote As CreateNoteEventHandler
    ''' <summary>
    ''' Raised inside CreateaNewSmartNote just before the note is opened or saved, so other
    ''' subscribers can adjust the same argument object first.
    ''' </summary>
    Public Shared Event CreateNoteEvent As CreateNoteEventHandler


    ''' <summary>
    ''' Shared version and name data used by both registration calls and for the trial marker and
    ''' data folders; FileNamePlugin names the per-plugin folders.
    ''' </summary>
    Friend Shared AssemblyInfo As New AssemblyInfoEx
    ''' <summary>
    ''' Starts as Local and is recomputed from the SessionName environment variable in AfterLogon.
    ''' Any value other than Local makes the toolkit branch switch to roaming AppData and consult
    ''' the per-database allow list.
    ''' </summary>
    Private SessionType As Util.SessionType = Util.SessionType.Local


    ''' <summary>
    ''' Filled only by the EntityManagerSmartNotes getter, on the read that first resolves a
    ''' manager. The contact and opportunity manual-note loops rely on it having been set that way;
    ''' the company and group loops look the descriptor up themselves.
    ''' </summary>
    Private FieldCompleted As Act.Framework.CustomEntities.CustomEntityFieldDescriptor


    ''' <summary>
    ''' Created in AfterLogon and LoadPreferences, loaded with email rules by LoadRulesEmail, passed
    ''' to the About dialog, and set to Nothing at logoff.
    ''' </summary>
    Private WithEvents ScheduleEmailAlerts As Janus.Windows.Schedule.Schedule
    Private PreferencesPrint As Gallanex.Common.DocEngine.PreferencesDataSet
    ''' <summary>
    ''' Shared so the Shared DisplayNote can use the host window as the note's owner; OnLoad sets it
    ''' before any other member runs.
    ''' </summary>
    Friend Shared HostApplication As Act.UI.ActApplication
    Friend Shared HostFramework As Act.Framework.ActFramework

    Private _EntityBindingSource As BindingSource
    Private _EntityList As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)

    Private PreferencesDIT As Preferences_Impact = Nothing 'Only save impact pref to another cookie file.
    Private PreferencesEntity As Gallanex.Common.Classes.Preferences_View
    Friend PreferencesSNFA As Gallanex.Common.Classes.Preferences_SmartNotes

    Private DataSetSmartNotes As Data.DataSet
    ''' <summary>
    ''' Rule table read by the four ShowXSmartNotes methods. Each row supplies Category, Expires,
    ''' isEnabled, QryFilenames, Value1, Key, Color1, Color2, Secondstillfade and the saved bounds.
    ''' LoadPreferences replaces it with whatever LoadRules returns.
    ''' </summary>
    Private oDSSmartRules As New dsSmartNoteRules
    Private ArySmartRules As ArrayList
    ''' <summary>
    ''' Set by LoadPreferences from whether the custom tables exist in the current database.
    ''' </summary>
    Private ManualNotesEnabled As Boolean = False

    Private RTFTextBox As New RichTextBox

    ''' <summary>
    ''' One flag per detail view. A flag is set when that view's toolbar button is added, so each
    ''' button is added once per logon; AfterLogon clears all four so that a new logon adds them
    ''' again.
    ''' </summary>
    Private ToolBarContact As Boolean = False
    Private ToolBarCompany As Boolean = False
    Private ToolBarGroup As Boolean = False
    Private ToolBarOpportunity As Boolean = False

    ''' <summary>
    ''' Starts as Trial. AfterLogon promotes Trial to Commercial after each registration check, and
    ''' the record handlers return early while the mode is Trial or TrialExpired.
    ''' </summary>
    Private ProductMode As Util.ProductMode = Util.ProductMode.Trial
    ''' <summary>
    ''' Shared-by-nothing rich text box exposed as Friend for other classes in the assembly; nothing
    ''' in this class reads it.
    ''' </summary>
    Friend RTFBox As New RichTextBox

    ''' <summary>
    ''' While True, ACTAPP_CurrentViewChanged skips its note refresh for every view. The first
    ''' switch to the contact detail view clears it, and later view switches then refresh notes.
    ''' </summary>
    Private FirstTimeLoadingContactDetailsView As Boolean = True

#Region " Smart Note Storage variables and properites... "

    ''' <summary>
    ''' Cached 16x16 toolbar image, drawn on first use by SmartNotesBMP16.
    ''' </summary>
    Private _SmartNotesBMP16 As Bitmap
    ''' <summary>
    ''' Draws the icon once and returns the same Bitmap afterwards. A vertical pale-to-bright yellow
    ''' gradient fills the square, and a darker border is drawn from 0 to 15. Because DrawRectangle
    ''' with a width of 15 covers pixels 0 through 15, the border reaches the last pixel column.
    ''' </summary>
    Private ReadOnly Property SmartNotesBMP16() As Bitmap
        Get
            If _SmartNotesBMP16 Is Nothing Then
                _SmartNotesBMP16 = New Bitmap(16, 16)
                Dim g As Graphics = Graphics.FromImage(_SmartNotesBMP16)

                Dim BorderPen As New Pen(Color.FromArgb(192, 157, 0))
                Dim BackBrush As New Drawing2D.LinearGradientBrush(New RectangleF(0, 0, 16, 16), Color.FromArgb(253, 251, 177), Color.FromArgb(240, 250, 20), Drawing2D.LinearGradientMode.Vertical)

                g.FillRectangle(BackBrush, New RectangleF(0, 0, 16, 16))
                g.DrawRectangle(BorderPen, 0, 0, 15, 15)
                ' The two extra lines at rows 1 and 2 join the top border at row 0, giving a
                ' three-pixel band along the top edge.
                g.DrawLine(BorderPen, 0, 1, 15, 1)
                g.DrawLine(BorderPen, 0, 2, 15, 2)
            End If
            Return _SmartNotesBMP16
        End Get
    End Property

    Private _SmartNotesBMP32 As Bitmap


#End Region

#Region " Properties... "

#Region " CustomSubEntity Properties... "

    ''' <summary>
    ''' Holds the list fetched by the most recent manual-note method; each call overwrites it, so it
    ''' reflects only the last record queried.
    ''' </summary>
    Private _EntityListSmartNotes As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
    Private Property EntityListSmartNotes() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityListSmartNotes
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
            _EntityListSmartNotes = value
        End Set
    End Property

    Private _EntityManagerSmartNotes As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
    ''' <summary>
    ''' Resolves the manager lazily from HostFramework and the table name. If the table does not
    ''' exist the getter keeps returning Nothing and retries on every read, and the manual-note
    ''' methods then skip their work. Setting it to Nothing at logoff forces a fresh lookup against
    ''' the next database.
    ''' </summary>
    Private Property EntityManagerSmartNotes() As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex)
        Get
            If _EntityManagerSmartNotes Is Nothing Then
                _EntityManagerSmartNotes = CustomSubEntity.GetEntityManager(HostFramework, SmartNotesCustomTableName)
                ' FieldCompleted is refreshed only here, on the read that first finds a manager; a
                ' manager assigned through the setter does not refresh it.
                If _EntityManagerSmartNotes IsNot Nothing Then
                    FieldCompleted = CustomSubEntity.GetFieldDescriptorByANYString("Completed", _EntityManagerSmartNotes)
                End If
            End If
            Return _EntityManagerSmartNotes
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomSubEntityManager(Of CustomSubEntityGallanex))
            _EntityManagerSmartNotes = value
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Creates an empty BindingSource on first read, so the getter never returns Nothing even after
    ''' the setter stores Nothing. CreateaNewSmartNote replaces it before binding a new entity list.
    ''' </summary>
    Private Property EntityBindingSource() As BindingSource
        Get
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
    ''' Holds the current contact's note list, loaded by CreateaNewSmartNote as the data source of
    ''' EntityBindingSource.
    ''' </summary>
    Private Property EntityList() As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex)
        Get
            Return _EntityList
        End Get
        Set(ByVal value As Act.Framework.CustomEntities.CustomEntityList(Of CustomSubEntityGallanex))
            _EntityList = value
        End Set
    End Property

    ''' <summary>
    ''' IDs of stored notes already opened in an editor. The manual-note loops skip IDs found here
    ''' so one note is not opened twice, the close handler removes an ID, and CloseNotes, DockNotes
    ''' and UnDockNotes replace the list with an empty one.
    ''' </summary>
    Private CurrentNotesOpenIDs As New ArrayList
    ''' <summary>
    ''' Editor forms for stored notes, added by the form-open handler.
    ''' </summary>
    Private CurrentManualNotesForms As New ArrayList
    ''' <summary>
    ''' Rule notes without saved bounds. CreateNote places each new one relative to the last entry,
    ''' so the order of this list drives the stacking.
    ''' </summary>
    Private CurrentDefaultPlacedForms As New ArrayList
    ''' <summary>
    ''' Shared because the Shared DisplayNote appends to it; rule notes with saved bounds are added
    ''' here too. The record handlers replace it with a new list after closing notes, so forms added
    ''' by DisplayNote stop being tracked on the next record change.
    ''' </summary>
    Friend Shared CurrentUserPositionedForms As New ArrayList

    ''' <summary>
    ''' Last record IDs handled. Each changed handler returns early when the new ID matches, and
    ''' callers set the field to Nothing to force a reload of the same record.
    ''' </summary>
    Private CurrentContactID As System.Guid = Nothing
    Private CurrentCompanyID As System.Guid = Nothing
    Private CurrentGroupID As System.Guid = Nothing
    Private CurrentOpportunityID As System.Guid = Nothing

    ''' <summary>
    ''' Command URN for the toolbar buttons. The suffixes _CONTACT, _COMPANY, _GROUP and
    ''' _OPPORTUNITY are appended both when adding and when removing buttons, so the spelling must
    ''' match in both places.
    ''' </summary>
    Friend SmartNotes_urn_ToolBar As String = "act-ui://com.act/application/menu/tools/SmartNotes"

    Private xxxRulesFileArray As New ArrayList
    Private WithEvents xxxTimerContactChanged As New System.Windows.Forms.Timer

#End Region

#Region " Constructor & Overridable Events... "

    ''' <summary>
    ''' Does no setup; the host calls OnLoad afterwards, and logon-dependent work waits for
    ''' AfterLogon.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Stores the host references and subscribes events only, leaving licensing, preferences and
    ''' menus to AfterLogon because they need a logged-on database. A failure here is logged,
    ''' leaving the plugin without its logon hooks.
    ''' </summary>
    Friend Sub OnLoad(ByVal HostApplication As Act.UI.ActApplication) Implements Act.UI.IPlugin.OnLoad
        Try
            SmartNotesLicense.HostApplication = HostApplication
            HostFramework = HostApplication.ActFramework
            ' Both HostApplication references in these lines resolve to the same object: the
            ' parameter shadows the Shared field, which the line above has just set from it.
            AddHandler SmartNotesLicense.HostApplication.AfterLogon, AddressOf HostApplication_AfterLogon
            AddHandler SmartNotesLicense.HostApplication.BeforeLogoff, AddressOf HostApplication_BeforeLogoff
            ' AddNote is Shared while the handler belongs to this instance, so the Shared
            ' CreateNote overloads and the toolbar command reach this plugin's
            ' CreateaNewSmartNote.
            AddHandler SmartNotesLicense.AddNote, AddressOf CreateaNewSmartNote
        Catch ex As Exception
            LogError.Write(ex, "OnLoad")
        End Try
    End Sub

    Public Sub OnUnLoad() Implements Act.UI.IPlugin.OnUnLoad
        Try

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs once per logon in this order: preferences and rules, session type, a toolkit licence
    ''' check when the toolkit DLL is present, the plugin's own licence check unless already NFR,
    ''' handler wiring for Commercial or NFR, and then menus and shortcut keys. An Exit Sub in the
    ''' allow-list check stops everything after it, so a blocked user gets no handlers and no menus.
    ''' </summary>
    Private Sub HostApplication_AfterLogon(ByVal Sender As Object, ByVal e As EventArgs)
        Try

            Try
                ' Loaded first so that rules and preferences exist before any record handler can
                ' fire. A failure is logged and logon processing continues with whatever
                ' preferences remained.
                LoadPreferences()

            Catch ex As Exception
                LogError.Write(ex, "AfterLogon:LoadPreferences")
            End Try


            ScheduleEmailAlerts = New Janus.Windows.Schedule.Schedule

            ' These values describe this plugin. They are overwritten with toolkit values when the
            ' toolkit DLL exists, and set back to this plugin's values before its own check.
            Dim SKUWithFileToCheck As String = Gallanex.Common.Utilities.GallanexEnumorators.GetProductSKU(Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.SmartNotes)
            Dim ProductName As String = Gallanex.Common.Utilities.GallanexEnumorators.GetProductName(Util.PluginMode.SmartNotes)
            Dim RegistrationFileName As String = Gallanex.Common.Utilities.GallanexEnumorators.GetProductRegistrationFile(Util.PluginMode.SmartNotes)
            Dim ProductDescription As String = Gallanex.Common.Utilities.GallanexEnumorators.GetProductDescription(Util.PluginMode.SmartNotes)
            Dim WebAboutPage As String = Gallanex.Common.Utilities.GallanexEnumorators.GetProductWebAboutPage(Util.PluginMode.SmartNotes)

            Dim ServerRegFilePath As String = String.Empty
            Dim TrialMarkerPath As String = String.Empty

            Try

                ' The first three upper-cased characters of SessionName pick the session type from
                ' ICA, RDP or CON. A value shorter than three characters makes Substring throw,
                ' and the outer Catch then picks Console on a server OS and Local elsewhere.
                If Environment.GetEnvironmentVariable("SessionName") IsNot Nothing Then
                    Select Case Environment.GetEnvironmentVariable("SessionName").ToUpper.Substring(0, 3)
                        Case "ICA"
                            SessionType = Util.SessionType.Citrix
                        Case "RDP"
                            ' For remote-desktop sessions, a server OS means Console with the
                            ' per-user roaming AppData folder, and a workstation means Local with
                            ' the machine-wide CommonApplicationData folder. If the OS check
                            ' throws, Console is assumed and the path stays as it was.
                            Try
                                'ONLY SERVERS HAVE CONSOLE  
                                If Gallanex.Common.Utilities.OSInfo.GetIsOSServer Then

                                    SessionType = Util.SessionType.Console

                                    ServerRegFilePath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\\Gallanex Impact V5\Gallanex.UI.Impact.v5\"
                                Else

                                    SessionType = Util.SessionType.Local

                                    ServerRegFilePath = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\\Gallanex Impact V5\Gallanex.UI.Impact.v5\"
                                End If

                            Catch ex As Exception
                                SessionType = Util.SessionType.Console
                            End Try
                        ' CON, any unrecognised prefix and a missing variable all leave the
                        ' session Local.
                        Case "CON"
                            SessionType = Util.SessionType.Local
                        Case Else
                            SessionType = Util.SessionType.Local
                    End Select
                Else
                    SessionType = Util.SessionType.Local
                End If
            Catch ex As Exception

                ' Fallback when reading or slicing the variable fails: the OS kind alone decides
                ' between Console and Local.
                If Gallanex.Common.Utilities.OSInfo.GetIsOSServer() Then
                    SessionType = Util.SessionType.Console
                Else
                    SessionType = Util.SessionType.Local
                End If
                LogError.Write(ex, "GetEnvironmentVariable:SessionName")
            End Try

            'Toolkit
            If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex.UI.Impact.v5.dll") = True Then

                ' With the toolkit DLL present, the licence is checked under the toolkit product
                ' identity first.
                SKUWithFileToCheck = GallanexEnumorators.GetProductSKU(Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.Toolkit)
                ProductName = GallanexEnumorators.GetProductName(GallanexEnumorators.PluginMode.Toolkit)
                RegistrationFileName = GallanexEnumorators.GetProductRegistrationFile(GallanexEnumorators.PluginMode.Toolkit)
                ProductDescription = GallanexEnumorators.GetProductDescription(GallanexEnumorators.PluginMode.Toolkit)
                WebAboutPage = GallanexEnumorators.GetProductWebAboutPage(GallanexEnumorators.PluginMode.Toolkit)

                Try

                    ' The path comes from the shared registration service; for a non-local session
                    ' it is replaced just below with the roaming AppData folder.
                    ServerRegFilePath = Gallanex.Common.WebService.Registration.GetRegistrationDataPath("Gallanex.UI.Impact.v5")
                    TrialMarkerPath = GetRegTrialMarkerNameAndPath()

                    If SessionType <> Util.SessionType.Local Then

                        ServerRegFilePath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\\Gallanex Impact V5\Gallanex.UI.Impact.v5\"

                        Try

                            Dim fClaim As Gallanex.Common.GridEx.Rules = New Gallanex.Common.GridEx.Rules
                            ' The allow-list file is named SKU.DatabaseName.Users under the
                            ' ServerConfig plugin folder, so each database has its own list. When
                            ' the file is absent the check is skipped and the user proceeds.
                            Dim FullPathFilename As String = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\Gallanex.Common.ServerConfig\" & SKUWithFileToCheck & "." & HostFramework.CurrentDatabase & ".Users"

                            If System.IO.File.Exists(FullPathFilename) Then

                                fClaim = Gallanex.Common.Classes.Activities.LoadCalendarAvailUsersFromXML(HostFramework, FullPathFilename)

                                Dim blnIsUserAllowed As Boolean = False

                                ' The user is allowed only when a row's Key equals the string form
                                ' of the user's own contact record ID and its isEnabled is True;
                                ' the loop stops at the first such row.
                                For Each Row As DataRow In fClaim.Tables(0).Rows
                                    If Row("Key") = HostFramework.Contacts.GetMyRecord().ID.ToString And Row("isEnabled") = True Then
                                        blnIsUserAllowed = True

                                        Exit For
                                    End If
                                Next

                                ' Exit Sub leaves AfterLogon entirely, so this session gets no
                                ' handlers, menus or toolbar reset.
                                If Not blnIsUserAllowed Then

                                    Exit Sub
                                End If
                            End If

                        Catch ex As Exception
                            LogError.Write(ex, "")
                            ' Any exception while reading the allow list also ends AfterLogon,
                            ' with the same result as a refused user.
                            Exit Sub
                        End Try
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "AfterLogon:GetEnvironmentVariable")
                End Try

                Try

                    ' Registration object for the toolkit identity, carrying the beta and network
                    ' flags from AssemblyInfo plus the registration and trial-marker paths chosen
                    ' above.
                    Dim rrRegistration As New Gallanex.Common.WebService.Registration(HostFramework.Contacts.GetMyRecord, Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("Gallanex.UI.Impact.bmp"), Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.Toolkit, SKUWithFileToCheck, AssemblyInfo.FileVersion, ProductName, "Gallanex.UI.Impact.v5", RegistrationFileName, ProductDescription, WebAboutPage, AssemblyInfo.BetaRelease, AssemblyInfo.NetworkVersion, ServerRegFilePath, TrialMarkerPath)

                    ' A licence file named after the SKU with a .licx extension is read, decrypted
                    ' and compared with a fixed serial string. A match sets NFR and skips the
                    ' registration query below.
                    Dim SNSKU As String = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\" & SKUWithFileToCheck & ".licx"

                    If System.IO.File.Exists(SNSKU) = True Then

                        Dim SNSerialNumber As String = Gallanex.Common.Utilities.Security.Decrypt(Gallanex.Common.Utilities.Computer.GetTextFromFile(SNSKU))

                        If SNSerialNumber = "<NFR_SERIAL_NUMBER>" Then
                            ProductMode = Util.ProductMode.NFR
                        End If
                    End If


                    ' The registration service is queried only when the licence file did not
                    ' already give NFR, and without a splash screen in this branch.
                    If ProductMode <> Util.ProductMode.NFR Then 'Only check is it aint already NF
                        ProductMode = rrRegistration.GetRegistrationModeNoSplashScreen(HostApplication)
                    End If

                    ' Trial is promoted to Commercial, so after a successful check the mode is
                    ' Commercial, NFR or another mode returned by the registration call, such as
                    ' TrialExpired.
                    If ProductMode = Util.ProductMode.Trial Then ProductMode = Util.ProductMode.Commercial

                Catch ex As Exception
                    LogError.Write(ex, "ACTAPP_AfterLogon:Register")
                End Try

            End If

            ' The plugin's own check runs whenever the toolkit branch did not yield NFR, and its
            ' result overwrites the toolkit's; a Commercial toolkit result, for example, is
            ' replaced by whatever this check returns.
            If ProductMode <> Util.ProductMode.NFR Then
                SKUWithFileToCheck = Gallanex.Common.Utilities.GallanexEnumorators.GetProductSKU(Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.SmartNotes)
                ProductName = Gallanex.Common.Utilities.GallanexEnumorators.GetProductName(Util.PluginMode.SmartNotes)
                RegistrationFileName = Gallanex.Common.Utilities.GallanexEnumorators.GetProductRegistrationFile(Util.PluginMode.SmartNotes)
                ProductDescription = Gallanex.Common.Utilities.GallanexEnumorators.GetProductDescription(Util.PluginMode.SmartNotes)
                WebAboutPage = Gallanex.Common.Utilities.GallanexEnumorators.GetProductWebAboutPage(Util.PluginMode.SmartNotes)

                ServerRegFilePath = String.Empty
                TrialMarkerPath = String.Empty

                ' The data path comes from the registration service keyed by the plugin file name,
                ' and the trial marker folder sits under LocalApplicationData. Unlike the toolkit
                ' branch, the session type does not change either path here.
                ServerRegFilePath = Gallanex.Common.WebService.Registration.GetRegistrationDataPath(AssemblyInfo.FileNamePlugin)
                TrialMarkerPath = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\\Gallanex Impact V5\\" & AssemblyInfo.FileNamePlugin & "\"

                ' Beta and network flags are passed as False here, whereas the toolkit
                ' registration passes the AssemblyInfo values.
                Dim rrRegistration As New Gallanex.Common.WebService.Registration(HostFramework.Contacts.GetMyRecord, Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("Gallanex.UI.Impact.bmp"), Gallanex.Common.Utilities.GallanexEnumorators.PluginMode.SmartNotes, SKUWithFileToCheck, AssemblyInfo.FileVersion, ProductName, AssemblyInfo.FileNamePlugin, RegistrationFileName, ProductDescription, WebAboutPage, False, False, ServerRegFilePath, TrialMarkerPath)

                ' Same licence-file test as the toolkit branch, applied to the plugin's own SKU.
                Dim LicenseSKU As String = System.Windows.Forms.Application.StartupPath & "\\Plugins\Gallanex Computing\\" & SKUWithFileToCheck & ".licx"

                If System.IO.File.Exists(LicenseSKU) = True Then
                    Dim LicenseSerialNumber As String = Gallanex.Common.Utilities.Security.Decrypt(Gallanex.Common.Utilities.Computer.GetTextFromFile(LicenseSKU))
                    If LicenseSerialNumber = "<NFR_SERIAL_NUMBER>" Then
                        ProductMode = Util.ProductMode.NFR
                    End If
                End If

                Dim oCheckToolk As Boolean 'do not do web reg if toolkit is installed.

                If ProductMode <> Util.ProductMode.NFR Then

                    ' The Boolean given to GetRegistrationMode follows the toolkit DLL's presence:
                    ' False when the DLL exists and True when it does not.
                    oCheckToolk = System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex.UI.Impact.v5.dll")

                    If oCheckToolk Then
                        ProductMode = rrRegistration.GetRegistrationMode(HostApplication, False)
                    Else
                        ProductMode = rrRegistration.GetRegistrationMode(HostApplication, True)
                    End If
                End If

                ' Same promotion as in the toolkit branch, so a Trial result from this check also
                ' becomes Commercial.
                If ProductMode = Util.ProductMode.Trial Then ProductMode = Util.ProductMode.Commercial

            End If

            ' Only Commercial and NFR get the view, record and note-form handlers. Any other mode
            ' still gets the menus below, so the About dialog stays reachable.
            If ProductMode = Util.ProductMode.Commercial Or ProductMode = Util.ProductMode.NFR Then
                AddHandlers()
            End If

            ' One icon serves the Tools entry and Show all notes; the hide and dock entries get
            ' none.
            Dim objIconSmartNotes As System.Drawing.Icon = Gallanex.Common.Utilities.Images.GetEmbeddedIcon("SmartNotes16.ico")

            ' The Tools entry opens the settings and About dialog through OpenAbout.
            ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/tools/SMTMenu", AssemblyInfo.Product & "...", AddressOf OpenAbout, HostApplication, Act.UI.ExitType.OkOnly, False, objIconSmartNotes)
            ' These URNs must match the ones removed in HostApplication_BeforeLogoff and the ones
            ' whose ShortcutKeys are set next. The lookup in the Connected Menus bar assumes
            ' AddMenuItem has already placed the item there.
            ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/edit/SNFAOpen", "Show all notes", AddressOf ReOpenNotes, HostApplication, Act.UI.ExitType.OkOnly, True, objIconSmartNotes)

            'Add Accelerated key for Show all Notes
            HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/edit/SNFAOpen").ShortcutKeys = New Windows.Forms.Keys() {Windows.Forms.Keys.Alt, Windows.Forms.Keys.Left}

            ' Hide all only hides the forms, so Show all notes or ShowNotes can bring the same
            ' instances back.
            ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/edit/SNFAHideAll", "Hide all notes", AddressOf HideNotes, HostApplication, Act.UI.ExitType.OkOnly, False, Nothing)

            'Add Accelerated key for Hide all notes
            HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/edit/SNFAHideAll").ShortcutKeys = New Windows.Forms.Keys() {Windows.Forms.Keys.Alt, Windows.Forms.Keys.Up}


            ' Dock all runs DockNotes, which also saves each floating editor's position before
            ' docking it.
            ACTAPPFunctions.AddMenuItem("act-ui://com.act/application/menu/edit/SNFADockAll", "Dock all notes", AddressOf DockNotes, HostApplication, Act.UI.ExitType.OkOnly, False, Nothing)

            'Add Accelerated key for Dock all notes
            HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/edit/SNFADockAll").ShortcutKeys = New Windows.Forms.Keys() {Windows.Forms.Keys.Alt, Windows.Forms.Keys.Right}

            ' Clearing the flags makes the next view change add each detail view's toolbar button
            ' again after a fresh logon.
            ToolBarContact = False
            ToolBarCompany = False
            ToolBarGroup = False
            ToolBarOpportunity = False


        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_AfterLogon")
        End Try
    End Sub

    ''' <summary>
    ''' Returns a folder path ending in a backslash under LocalApplicationData, named after
    ''' AssemblyInfo.FileNamePlugin. String.Empty is returned only when building the path throws.
    ''' </summary>
    Friend Function GetRegTrialMarkerNameAndPath() As String
        Try
            'Trial 
            Dim strTrialFile As String = String.Empty
            strTrialFile = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\\Gallanex Impact V5\\" & AssemblyInfo.FileNamePlugin & "\"
            Return strTrialFile
        Catch ex As Exception
            LogError.Write(ex, "GetRegTrialMarkerNameAndPath")
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Undoes AfterLogon's UI work: it closes every note, drops the schedule, removes the four menu
    ''' items and the toolbar buttons, and clears the entity manager so the next logon resolves it
    ''' against the new database. The toolbar flags are reset in AfterLogon rather than here.
    ''' </summary>
    Private Sub HostApplication_BeforeLogoff(ByVal Sender As Object, ByVal e As EventArgs)
        Try
            ScheduleEmailAlerts = Nothing
            ' Notes are closed before the menus go, so no open form is left tied to the session
            ' being ended.
            CloseNotes()
            'Remove Menus on logoff...
            ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/tools/SMTMenu", HostApplication)
            ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/edit/SNFAOpen", HostApplication)
            ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/edit/SNFAHideAll", HostApplication)
            ACTAPPFunctions.RemoveMenuItem("act-ui://com.act/application/menu/edit/SNFADockAll", HostApplication)
            ' RemoveBigEasyButton is given the base URN; the per-view buttons carry suffixed URNs
            ' and are removed by the loop below.
            ACTAPPFunctions.RemoveBigEasyButton(SmartNotes_urn_ToolBar, HostApplication)

            'Remove ToolBar Items
            For Each cb As Act.UI.Core.CommandBar In HostApplication.Explorer.CommandBarCollection
                ' Buttons were added under per-view URNs, so every command bar whose name contains
                ' TOOLBAR is searched for all four suffixed URNs, and any control found is
                ' removed.
                If cb.Name.ToUpper.IndexOf("TOOLBAR") <> -1 Then
                    Dim BigEasyButton_Contact As Act.UI.Core.CommandBarControl = cb.ControlCollection(SmartNotes_urn_ToolBar & "_CONTACT")
                    If BigEasyButton_Contact IsNot Nothing Then
                        cb.ControlCollection.Remove(BigEasyButton_Contact)
                    End If


                    Dim BigEasyButton_Company As Act.UI.Core.CommandBarControl = cb.ControlCollection(SmartNotes_urn_ToolBar & "_COMPANY")
                    If BigEasyButton_Company IsNot Nothing Then
                        cb.ControlCollection.Remove(BigEasyButton_Company)
                    End If
                    Dim BigEasyButton_Group As Act.UI.Core.CommandBarControl = cb.ControlCollection(SmartNotes_urn_ToolBar & "_GROUP")
                    If BigEasyButton_Group IsNot Nothing Then
                        cb.ControlCollection.Remove(BigEasyButton_Group)
                    End If
                    Dim BigEasyButton_Opportunity As Act.UI.Core.CommandBarControl = cb.ControlCollection(SmartNotes_urn_ToolBar & "_OPPORTUNITY")
                    If BigEasyButton_Opportunity IsNot Nothing Then
                        cb.ControlCollection.Remove(BigEasyButton_Opportunity)
                    End If
                End If
            Next

            ' Going through the setter clears the backing field, so the next getter call looks the
            ' manager up again and refreshes FieldCompleted.
            EntityManagerSmartNotes = Nothing

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_BeforeLogoff")
        End Try
    End Sub


    ''' <summary>
    ''' Rebuilds only PreferencesSNFA from the personal and workgroup folders; the rule table and
    ''' the schedule keep their current contents.
    ''' </summary>
    Private Sub MasterSwitchChanged()
        Try
            PreferencesSNFA = New Gallanex.Common.Classes.Preferences_SmartNotes(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\\Gallanex.UI.SmartNotes\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString)

        Catch ex As Exception
            LogError.Write(ex, "MasterSwitchChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Hides and closes every form in all three lists through late binding, then empties the
    ''' open-ID set so the same stored notes can be opened again. The lists themselves are kept;
    ''' callers that rebuild notes replace them afterwards.
    ''' </summary>
    Friend Sub CloseNotes()
        Dim frm As Object
        Try

            ' Frm is declared As Object, so visible and Close are resolved at run time; an entry
            ' without those members throws, and the Catch then skips every remaining form.
            For Each frm In Me.CurrentManualNotesForms
                frm.visible = False
                frm.Close()
            Next

            For Each frm In Me.CurrentDefaultPlacedForms
                frm.visible = False
                frm.Close()
            Next

            For Each frm In CurrentUserPositionedForms
                frm.visible = False
                frm.Close()
            Next

            Me.CurrentNotesOpenIDs = New ArrayList

        Catch ex As Exception
            LogError.Write(ex, "CloseNotes")
        End Try
    End Sub

    ''' <summary>
    ''' Docks every tracked note. Manual editors first get a smaller minimum size of 90 by 175 and
    ''' are passed to the close handler, so their position and colours are written to the record
    ''' before docking moves them.
    ''' </summary>
    Friend Sub DockNotes()
        Dim frm As Object
        Try

            For Each frm In Me.CurrentManualNotesForms
                CType(frm, Form).MinimumSize = New Size(90, 175)
                ' Calling the close handler directly stores the current floating position before
                ' FormHelpers.DockForm moves the form; the handler itself skips position saving
                ' when the form already reports itself as docked.
                ToolkitEvent_frmSubEntityItemEditSmartNotesClose(frm, New EventArgs)
                FormHelpers.DockForm(frm, New EventArgs)
            Next

            For Each frm In Me.CurrentDefaultPlacedForms
                FormHelpers.DockForm(frm, New EventArgs)
            Next

            For Each frm In CurrentUserPositionedForms
                FormHelpers.DockForm(frm, New EventArgs)
            Next

            Me.CurrentNotesOpenIDs = New ArrayList

        Catch ex As Exception
            LogError.Write(ex, "DockNotes")
        End Try
    End Sub

    ''' <summary>
    ''' Reverses DockNotes for every tracked form; manual editors get the wider 200 by 175 minimum
    ''' size back before undocking.
    ''' </summary>
    Friend Sub UnDockNotes()
        Dim frm As Object
        Try

            For Each frm In Me.CurrentManualNotesForms
                ' Setting the minimum size first keeps an undocked editor from staying at the
                ' narrow docked width.
                CType(frm, Form).MinimumSize = New Size(200, 175)
                FormHelpers.UnDockForm(frm, New EventArgs)
            Next

            For Each frm In Me.CurrentDefaultPlacedForms
                FormHelpers.UnDockForm(frm, New EventArgs)
            Next

            For Each frm In CurrentUserPositionedForms
                FormHelpers.UnDockForm(frm, New EventArgs)
            Next

            Me.CurrentNotesOpenIDs = New ArrayList

        Catch ex As Exception
            LogError.Write(ex, "UnDockNotes")
        End Try
    End Sub

    ''' <summary>
    ''' Only hides the forms; they stay in the lists and in the open-ID set, so ShowNotes can bring
    ''' the same instances back.
    ''' </summary>
    Friend Sub HideNotes()
        Dim frm As Object
        Try

            For Each frm In Me.CurrentManualNotesForms
                frm.Visible = False
            Next

            For Each frm In Me.CurrentDefaultPlacedForms
                frm.Visible = False
            Next

            For Each frm In CurrentUserPositionedForms
                frm.Visible = False
            Next

        Catch ex As Exception
            LogError.Write(ex, "HideNotes")
        End Try
    End Sub

    ''' <summary>
    ''' Shows every hidden, undisposed form with the host window as owner, and raises zero opacity
    ''' to fully opaque. Editors adopted by the open handler start hidden at opacity 0 and rule
    ''' notes are created hidden, so this is the step that makes them appear.
    ''' </summary>
    Friend Sub ShowNotes()
        Dim frm As Object
        Try

            For Each frm In Me.CurrentManualNotesForms
                ' A failure to show one form is swallowed, so the rest of the list is still
                ' processed.
                If frm.visible = False And frm.isdisposed = False Then
                    Try
                        frm.Show(SmartNotesLicense.HostApplication)
                    Catch ex As Exception

                    End Try

                End If
                ' Opacity is checked separately from visibility, so a form that is visible but
                ' transparent is also made opaque.
                If frm.opacity = 0 And frm.isdisposed = False Then
                    frm.opacity = 1.0
                End If

            Next

            For Each frm In Me.CurrentDefaultPlacedForms
                If frm.visible = False And frm.isdisposed = False Then
                    Try
                        frm.Show(SmartNotesLicense.HostApplication)
                    Catch ex As Exception

                    End Try

                End If
                If frm.opacity = 0 And frm.isdisposed = False Then
                    frm.opacity = 1.0
                End If

            Next

            For Each frm In CurrentUserPositionedForms
                If frm.visible = False And frm.isdisposed = False Then
                    Try
                        frm.Show(SmartNotesLicense.HostApplication)
                    Catch ex As Exception

                    End Try
                End If
                If frm.opacity = 0 And frm.isdisposed = False Then
                    frm.opacity = 1.0
                End If

            Next

        Catch ex As Exception
            LogError.Write(ex, "ShowNotes")
        End Try
    End Sub

    ''' <summary>
    ''' Handles view changes in two independent Try blocks: the first adds a New Sticky Note button
    ''' to the detail view's toolbar once per logon, and the second refreshes notes for the new
    ''' view. A custom view closes all notes and stops before either block.
    ''' </summary>
    Private Sub ACTAPP_CurrentViewChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try
            'CUSTOM VIEW 
            If TypeOf sender Is Gallanex.Common.Views.usrViewGeneric Then
                CloseNotes()
                Exit Sub
            End If

            ' An empty toolbar name after the Select means no button is added for this change.
            Dim NewToolbarName As String = String.Empty
            Dim NewBigEasyButtonName As String = SmartNotes_urn_ToolBar

            ' Only the four detail views get a button, and each only while its flag is False; on a
            ' second visit to the contact detail view, for example, the name stays empty and
            ' nothing is added.
            Select Case HostApplication.CurrentViewName
                Case "Act.UI.IContactDetailView"
                    If ToolBarContact = False Then
                        NewToolbarName = "Contact Detail Toolbar"
                        ToolBarContact = True
                        NewBigEasyButtonName = SmartNotes_urn_ToolBar & "_CONTACT"
                    End If
                Case "Act.UI.ICompanyDetailView"
                    If ToolBarCompany = False Then
                        NewToolbarName = "Company Detail Toolbar"
                        ToolBarCompany = True
                        NewBigEasyButtonName = SmartNotes_urn_ToolBar & "_COMPANY"
                    End If
                Case "Act.UI.IGroupDetailView"
                    If ToolBarGroup = False Then
                        NewToolbarName = "Group Detail Toolbar"
                        ToolBarGroup = True
                        NewBigEasyButtonName = SmartNotes_urn_ToolBar & "_GROUP"
                    End If
                Case "Act.UI.IOpportunityDetailView"
                    If ToolBarOpportunity = False Then
                        NewToolbarName = "Opportunity Detail Toolbar"
                        ToolBarOpportunity = True
                        NewBigEasyButtonName = SmartNotes_urn_ToolBar & "_OPPORTUNITY"
                    End If
                Case Else
            End Select

            ' The flag was set above even if the named toolbar turns out to be missing, so that
            ' view gets no button later in this logon.
            If NewToolbarName <> String.Empty Then

                If HostApplication.Explorer.CommandBarCollection(NewToolbarName) IsNot Nothing Then


                    Dim FoundGroupActivity As Boolean = False 'Checking for group activities

                    If FoundGroupActivity = False Then  'IF NOT A GROUP ACTIVITY ADD Button

                        ' The cached 16x16 bitmap is passed as both images of the button.
                        Gallanex.Common.Classes.ACTAPPFunctions.AddToolBarItem(NewToolbarName, NewBigEasyButtonName, "New Sticky Note", "New Sticky Note...", SmartNotesBMP16, SmartNotesBMP16, HostApplication, True)

                        ' Replace makes the command URN point at BigEasyButton_Clicked even when
                        ' an earlier registration exists for it.
                        HostApplication.RegisterCommand(NewBigEasyButtonName, New Act.UI.CommandHandler(AddressOf BigEasyButton_Clicked), Act.UI.RegisterType.Replace)

                    End If

                    ' Enabling and invalidating runs only after the toolbar was found, so the
                    ' button is active and redrawn at once.
                    HostApplication.Explorer.SetActButtonItemEnabled(NewBigEasyButtonName, True)
                    HostApplication.Invalidate()

                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_CurrentViewChanged:AddToolbar")
        End Try

        Try

            ' Until the contact detail view has been shown once, every view change returns here
            ' without refreshing notes. The first contact detail view clears the flag and also
            ' returns.
            If FirstTimeLoadingContactDetailsView Then
                If HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                    FirstTimeLoadingContactDetailsView = False
                End If
                Exit Sub
            End If

            ' Each detail view clears its cached ID before calling its changed handler; otherwise
            ' the handler would see an unchanged ID and return without reopening notes.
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
                ' Views other than the four detail views close all notes.
                Case Else
                    CloseNotes()
            End Select

        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_CurrentViewChanged:CloseNotes")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds notes for the current contact. No current contact, a master switch of FALSE, Trial
    ''' or TrialExpired, or the same contact ID as last time each return without changes; otherwise
    ''' notes are closed, the three lists replaced, stored notes opened and rule notes created.
    ''' </summary>
    Private Sub HostApplication_CurrentContactChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try
            'ACT.NET DOES NOT SEND CUSTOM VIEW!
            If HostApplication.ApplicationState.CurrentContact Is Nothing Then
                Exit Sub
            End If

            ' GetValue is compared with the exact text FALSE, so any other value, including a
            ' differently cased one, leaves notes enabled.
            If PreferencesSNFA.GetValue("MasterSwitch") = "FALSE" Then
                Exit Sub
            End If
            ' The Trial test applies only when registration threw before the promotion to
            ' Commercial in AfterLogon.
            If ProductMode = Util.ProductMode.TrialExpired Or ProductMode = Util.ProductMode.Trial Then


                Exit Sub

            End If

            ' Guid comparison: a caller that sets CurrentContactID to Nothing, which is the empty
            ' Guid, forces the reload.
            If CurrentContactID = HostApplication.ApplicationState.CurrentContact.ID Then
                Exit Sub
            End If
            CurrentContactID = HostApplication.ApplicationState.CurrentContact.ID

            ' DoEvents lets pending window messages run before the forms are closed.
            Application.DoEvents()
            CloseNotes()

            ' If the first form of a list is still visible after CloseNotes, DoEvents runs again
            ' and CloseNotes is repeated once for that list.
            If CurrentManualNotesForms IsNot Nothing AndAlso CurrentManualNotesForms.Count > 0 Then
                If CurrentManualNotesForms.Item(0).visible = True Then
                    Application.DoEvents()
                    CloseNotes()
                End If
            End If

            If CurrentDefaultPlacedForms IsNot Nothing AndAlso CurrentDefaultPlacedForms.Count > 0 Then
                If CurrentDefaultPlacedForms.Item(0).visible = True Then
                    Application.DoEvents()
                    CloseNotes()
                End If
            End If

            If CurrentUserPositionedForms IsNot Nothing AndAlso CurrentUserPositionedForms.Count > 0 Then
                If CurrentUserPositionedForms.Item(0).visible = True Then
                    Application.DoEvents()
                    CloseNotes()
                End If
            End If

            ' New lists drop references to the closed forms; because CurrentUserPositionedForms is
            ' Shared, this also empties the list DisplayNote appends to.
            CurrentManualNotesForms = New ArrayList
            CurrentDefaultPlacedForms = New ArrayList
            CurrentUserPositionedForms = New ArrayList

            Dim Contact As Act.Framework.Contacts.Contact = Nothing

            Contact = HostApplication.ApplicationState.CurrentContact

            ' Stored notes are opened before rule notes, and both methods end with ShowNotes.
            ShowContactManualNotes(HostApplication.ApplicationState.CurrentContact)

            ShowContactSmartNotes(HostApplication.ApplicationState.CurrentContact)

        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentContactChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Opens an editor for each stored note attached to the contact whose Completed field is False
    ''' and whose ID is not already open, then calls ShowNotes whether or not loading failed.
    ''' </summary>
    Private Sub ShowContactManualNotes(ByVal CurrentContact As Act.Framework.Contacts.Contact)

        Try

            ' The getter resolves the manager on first use; a database without the custom table
            ' returns Nothing, and stored notes are skipped.
            If Not EntityManagerSmartNotes Is Nothing Then

                'Get only New Notes
                EntityListSmartNotes = CustomSubEntity.GetEntityList(EntityManagerSmartNotes, CurrentContact, Nothing, Nothing)

                For Each SmartNote As CustomSubEntityGallanex In EntityListSmartNotes

                    ' Uses the cached FieldCompleted descriptor; a False value in the Completed
                    ' field marks a note as still open.
                    If FieldCompleted.GetValue(SmartNote) = False Then

                        ' The ID is recorded before the editor opens, so walking the list again
                        ' before the form closes does not open a second editor for the same note.
                        If Not CurrentNotesOpenIDs.Contains(SmartNote.ID) Then

                            CurrentNotesOpenIDs.Add(SmartNote.ID)

                            SmartNoteItemEdit(HostApplication, HostFramework, SmartNote, EntityManagerSmartNotes, PreferencesDIT, PreferencesEntity, PreferencesSNFA, False)

                        End If

                    End If

                Next


            End If

        Catch ex As Exception
            LogError.Write(ex, "ShowContactManualNotes")
        End Try

        Dim StartTime As DateTime = Now
        Dim EndTime As DateTime = Now

        ' Runs after the Try, so hidden forms are still shown when loading stored notes failed.
        ShowNotes()

    End Sub

#Region " ShowContactSmartNotes "

    ''' <summary>
    ''' Evaluates each enabled, unexpired rule whose Category is CONTACTS. Saved contact lookup
    ''' files (.QRY) named in the rule are loaded from the workgroup Queries folder and run, and a
    ''' note is created when the current contact is in the result. At most one note is created per
    ''' rule.
    ''' </summary>
    Private Sub ShowContactSmartNotes(ByVal CurrentContact As Act.Framework.Contacts.Contact)

        Try

            For Each row As DataRow In oDSSmartRules.Tables(0).Rows

                ' The Category comparison ignores case because both sides are upper-cased.
                If row("Category").ToString.ToUpper = "CONTACTS".ToUpper Then

                    Dim Expired As Boolean = False
                    ' A rule expires on its Expires date. With today the 10th, an Expires of the
                    ' 10th or earlier marks it expired and the 11th keeps it active;
                    ' DateTime.MinValue or DBNull means no expiry.
                    If row("Expires") IsNot DBNull.Value Then
                        If row("Expires") <= Date.Now().Date And row("Expires") <> DateTime.MinValue Then
                            Expired = True
                        End If
                    End If

                    ' The isEnabled column must hold True; a rule that is disabled or expired
                    ' creates no note.
                    If row("isEnabled") = True And Expired = False Then


                        Try

                            Dim Interval As String = 0 ' 0 = chkOpenContact

                            ' The Queries folder is listed again for each rule; if it does not
                            ' exist, GetFiles throws and that rule is logged and skipped.
                            Dim directory As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
                            Dim mask As String = "*.QRY"
                            Dim files As System.IO.FileInfo() = directory.GetFiles(mask)

                            Dim strTmp As String = String.Empty

                            ' QryFilenames is a semicolon-delimited list, and each name must be
                            ' preceded by a semicolon to match: ";A.QRY;B.QRY" matches both files,
                            ' while "A.QRY;B.QRY" matches only B.QRY. The test is a
                            ' case-insensitive substring search.
                            Dim QryFilenames As String = CStr(row("QryFilenames"))

                            For Each fileInfo As System.IO.FileInfo In files
                                If QryFilenames.ToUpper.Contains(";" & fileInfo.Name.ToUpper) Then

                                    ' The stream is closed in Finally, so a criteria file that
                                    ' fails to parse is not left open.
                                    Dim QueryFileStream As System.IO.FileStream = New System.IO.FileStream(fileInfo.FullName, System.IO.FileMode.Open)
                                    Dim LookupCriteria As Act.Framework.Lookups.Criteria()

                                    Try
                                        LookupCriteria = HostFramework.Lookups.LoadLookupCriteria(QueryFileStream)
                                    Finally
                                        QueryFileStream.Close()
                                    End Try

                                    Dim ContactLookup As Act.Framework.Lookups.ContactLookup
                                    ContactLookup = HostFramework.Lookups.LookupContactsReplace(LookupCriteria, True, True)

                                    ' Membership is tested on the contact list the lookup returns.
                                    ' A match creates the note from this row with the literal text
                                    ' sFilterString as FilterString, and Exit For stops checking
                                    ' further query files for this rule.
                                    If ContactLookup.GetContacts(Nothing).Contains(HostApplication.ApplicationState.CurrentContact) Then
                                        Me.CreateNote(CurrentContact, Nothing, Nothing, Nothing, row, "sFilterString")
                                        Exit For
                                    End If

                                End If

                            Next


                        Catch ex As Exception
                            LogError.Write(ex, "TRY:ShowContactSmartNotes")
                        End Try
                    End If

                End If

            Next

        Catch ex As Exception
            LogError.Write(ex, "ShowContactSmartNotes")
        End Try

        ' Runs outside the Try, so notes created before an error are still shown.
        ShowNotes()
    End Sub


#End Region

    ''' <summary>
    ''' Same flow as the contact handler, for companies, but with no null check on the current
    ''' company and no DoEvents or second close pass. The company ID is read from the sender, so the
    ''' sender must be the host application.
    ''' </summary>
    Private Sub HostApplication_CurrentCompanyChanged(ByVal sender As Object, ByVal e As EventArgs)

        Try

            If PreferencesSNFA.GetValue("MasterSwitch") = "FALSE" Then
                Exit Sub
            End If
            If ProductMode = Util.ProductMode.TrialExpired Or ProductMode = Util.ProductMode.Trial Then


                Exit Sub

            End If

            ' A Nothing current company makes this line throw, and the Catch below logs the
            ' exception.
            If CurrentCompanyID = CType(sender, Act.UI.ActApplication).ApplicationState.CurrentCompany.ID Then
                Exit Sub
            End If
            CurrentCompanyID = CType(sender, Act.UI.ActApplication).ApplicationState.CurrentCompany.ID

            CloseNotes()


            CurrentManualNotesForms = New ArrayList
            CurrentDefaultPlacedForms = New ArrayList
            CurrentUserPositionedForms = New ArrayList

            Dim Company As Act.Framework.Companies.Company = Nothing
            Company = CType(sender, Act.UI.ActApplication).ApplicationState.CurrentCompany

            ' ShowCompanySmartNotes also calls ShowNotes, so ShowNotes runs twice; the second pass
            ' only affects forms that are still hidden.
            ShowCompanyManualNotes(HostApplication.ApplicationState.CurrentCompany)

            ShowCompanySmartNotes(HostApplication.ApplicationState.CurrentCompany)

            ShowNotes()
        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentCompanyChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Like ShowContactManualNotes, but the Completed descriptor is looked up again for each note
    ''' instead of using the cached FieldCompleted, and showing the forms is left to the caller.
    ''' </summary>
    Private Sub ShowCompanyManualNotes(ByVal CurrentCompany As Act.Framework.Companies.Company)
        Try

            If Not EntityManagerSmartNotes Is Nothing Then

                EntityListSmartNotes = CustomSubEntity.GetEntityList(EntityManagerSmartNotes, CurrentCompany, Nothing, Nothing)

                For Each SmartNote As CustomSubEntityGallanex In EntityListSmartNotes

                    Dim FieldCompleted As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Completed", EntityManagerSmartNotes)

                    If FieldCompleted.GetValue(SmartNote) = False Then

                        If Not CurrentNotesOpenIDs.Contains(SmartNote.ID) Then

                            CurrentNotesOpenIDs.Add(SmartNote.ID)

                            SmartNoteItemEdit(HostApplication, HostFramework, SmartNote, EntityManagerSmartNotes, PreferencesDIT, PreferencesEntity, PreferencesSNFA, False)

                        End If

                    End If

                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "ShowCompanyManualNotes")
        End Try
    End Sub


#Region " ShowCompanySmartNotes "

    ''' <summary>
    ''' Company version of the rule scan: Category COMPANIES and company lookup files (.CRY); the
    ''' current company's presence in the lookup result decides whether CreateNote runs.
    ''' </summary>
    Private Sub ShowCompanySmartNotes(ByVal CurrentCompany As Act.Framework.Companies.Company)
        Try

            For Each row As DataRow In oDSSmartRules.Tables(0).Rows

                If row("Category").ToString.ToUpper = "COMPANIES".ToUpper Then
                    Dim Expired As Boolean = False
                    If row("Expires") IsNot DBNull.Value Then
                        If row("Expires") <= Date.Now().Date And row("Expires") <> DateTime.MinValue Then
                            Expired = True
                        End If
                    End If

                    If row("isEnabled") = True And Expired = False Then


                        Try

                            Dim Interval As String = 0 ' 1 = chkOpenCompany

                            Dim directory As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
                            ' Only company query files are listed, so a rule naming a contact
                            ' query file never matches here.
                            Dim mask As String = "*.CRY"
                            Dim files As System.IO.FileInfo() = directory.GetFiles(mask)

                            Dim strTmp As String = String.Empty

                            Dim QryFilenames As String = CStr(row("QryFilenames"))

                            For Each fileInfo As System.IO.FileInfo In files
                                If QryFilenames.ToUpper.Contains(";" & fileInfo.Name.ToUpper) Then

                                    Dim QueryFileStream As System.IO.FileStream = New System.IO.FileStream(fileInfo.FullName, System.IO.FileMode.Open)
                                    Dim LookupCriteria As Act.Framework.Lookups.Criteria()

                                    Try
                                        LookupCriteria = HostFramework.Lookups.LoadLookupCriteria(QueryFileStream)
                                    Finally
                                        QueryFileStream.Close()
                                    End Try

                                    Dim CompanyLookup As Act.Framework.Lookups.CompanyLookup
                                    CompanyLookup = HostFramework.Lookups.LookupCompaniesReplace(LookupCriteria)

                                    If CompanyLookup.GetCompanies(Nothing).Contains(HostApplication.ApplicationState.CurrentCompany) Then
                                        Me.CreateNote(Nothing, CurrentCompany, Nothing, Nothing, row, "sFilterString")
                                        Exit For
                                    End If

                                End If

                            Next

                        Catch ex As Exception
                            LogError.Write(ex, "TRY:ShowCompanySmartNotes")
                        End Try
                    End If


                End If

            Next

        Catch ex As Exception
            LogError.Write(ex, "ShowCompanySmartNotes")
        End Try

        ShowNotes()
    End Sub


#End Region

    ''' <summary>
    ''' Group counterpart of the company handler; the sender must be the host application, and a
    ''' Nothing current group makes the ID line throw into the Catch.
    ''' </summary>
    Private Sub HostApplication_CurrentGroupChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try

            If PreferencesSNFA.GetValue("MasterSwitch") = "FALSE" Then  'try to user preferences.chkenableSN
                Exit Sub
            End If

            If ProductMode = Util.ProductMode.TrialExpired Or ProductMode = Util.ProductMode.Trial Then

                'do trial
                Exit Sub
            End If

            If CurrentGroupID = CType(sender, Act.UI.ActApplication).ApplicationState.CurrentGroup.ID Then
                Exit Sub
            End If
            CurrentGroupID = CType(sender, Act.UI.ActApplication).ApplicationState.CurrentGroup.ID

            CloseNotes()


            CurrentManualNotesForms = New ArrayList
            CurrentDefaultPlacedForms = New ArrayList
            CurrentUserPositionedForms = New ArrayList


            Dim Group As Act.Framework.Groups.Group = Nothing
            Group = CType(sender, Act.UI.ActApplication).ApplicationState.CurrentGroup

            ShowGroupManualNotes(HostApplication.ApplicationState.CurrentGroup)

            ShowGroupSmartNotes(HostApplication.ApplicationState.CurrentGroup)

            ShowNotes()
        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentGroupChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Same as the company manual-note loop, applied to the group's stored notes.
    ''' </summary>
    Private Sub ShowGroupManualNotes(ByVal CurrentGroup As Act.Framework.Groups.Group)
        Try

            If Not EntityManagerSmartNotes Is Nothing Then

                EntityListSmartNotes = CustomSubEntity.GetEntityList(EntityManagerSmartNotes, CurrentGroup, Nothing, Nothing)

                For Each SmartNote As CustomSubEntityGallanex In EntityListSmartNotes

                    Dim FieldCompleted As Act.Framework.CustomEntities.CustomEntityFieldDescriptor = CustomSubEntity.GetFieldDescriptorByANYString("Completed", EntityManagerSmartNotes)

                    If FieldCompleted.GetValue(SmartNote) = False Then

                        If Not CurrentNotesOpenIDs.Contains(SmartNote.ID) Then

                            CurrentNotesOpenIDs.Add(SmartNote.ID)

                            SmartNoteItemEdit(HostApplication, HostFramework, SmartNote, EntityManagerSmartNotes, PreferencesDIT, PreferencesEntity, PreferencesSNFA, False)

                        End If

                    End If

                Next
            End If

        Catch ex As Exception
            LogError.Write(ex, "ShowGroupManualNotes")
        End Try
    End Sub


#Region " ShowGroupSmartNotes "

    ''' <summary>
    ''' Group rule scan with Category GROUPS and .GRY lookup files; errors for a single rule are
    ''' logged with an empty context string and the next rule is tried.
    ''' </summary>
    Private Sub ShowGroupSmartNotes(ByVal CurrentGroup As Act.Framework.Groups.Group)
        Try

            For Each row As DataRow In oDSSmartRules.Tables(0).Rows

                If row("Category").ToString.ToUpper = "GROUPS".ToUpper Then

                    Dim Expired As Boolean = False
                    If row("Expires") IsNot DBNull.Value Then
                        If row("Expires") <= Date.Now().Date And row("Expires") <> DateTime.MinValue Then
                            Expired = True
                        End If
                    End If

                    If row("isEnabled") = True And Expired = False Then


                        Try

                            Dim Interval As String = 0

                            Dim directory As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
                            Dim mask As String = "*.GRY"
                            Dim files As System.IO.FileInfo() = directory.GetFiles(mask)

                            Dim strTmp As String = String.Empty

                            Dim QryFilenames As String = CStr(row("QryFilenames"))

                            For Each fileInfo As System.IO.FileInfo In files
                                If QryFilenames.ToUpper.Contains(";" & fileInfo.Name.ToUpper) Then

                                    Dim QueryFileStream As System.IO.FileStream = New System.IO.FileStream(fileInfo.FullName, System.IO.FileMode.Open)
                                    Dim LookupCriteria As Act.Framework.Lookups.Criteria()

                                    Try
                                        LookupCriteria = HostFramework.Lookups.LoadLookupCriteria(QueryFileStream)
                                    Finally
                                        QueryFileStream.Close()
                                    End Try

                                    Dim GroupLookup As Act.Framework.Lookups.GroupLookup
                                    GroupLookup = HostFramework.Lookups.LookupGroupsReplace(LookupCriteria)

                                    If GroupLookup.GetGroups(Nothing).Contains(HostApplication.ApplicationState.CurrentGroup) Then
                                        Me.CreateNote(Nothing, Nothing, CurrentGroup, Nothing, row, "sFilterString")
                                        Exit For
                                    End If

                                End If

                            Next

                        Catch ex As Exception
                            LogError.Write(ex, "")
                        End Try
                    End If


                End If

            Next

        Catch ex As Exception
            LogError.Write(ex, "ShowGroupSmartNotes")
        End Try

        ShowNotes()
    End Sub


#End Region

    ''' <summary>
    ''' Opportunity counterpart of the record handlers. The current opportunity is fetched
    ''' late-bound, and a Nothing result makes the ID comparison throw into the Catch.
    ''' </summary>
    Private Sub HostApplication_CurrentOpportunityChanged(ByVal sender As Object, ByVal e As EventArgs)
        Try

            If PreferencesSNFA.GetValue("MasterSwitch") = "FALSE" Then
                Exit Sub
            End If
            If ProductMode = Util.ProductMode.TrialExpired Or ProductMode = Util.ProductMode.Trial Then


                Exit Sub

            End If


            Dim Opportunity As Act.Framework.Opportunities.Opportunity = Nothing
            ' CallByName invokes CurrentOpportunity on the application state by name at run time,
            ' so this line compiles even though the member is not bound at compile time.
            Opportunity = CType(CallByName(HostApplication.ApplicationState, "CurrentOpportunity", CallType.Method), Act.Framework.Opportunities.Opportunity)

            If CurrentOpportunityID = Opportunity.ID Then
                Exit Sub
            End If
            CurrentOpportunityID = Opportunity.ID

            CloseNotes()


            CurrentManualNotesForms = New ArrayList
            CurrentDefaultPlacedForms = New ArrayList
            CurrentUserPositionedForms = New ArrayList


            ShowOpportunityManualNotes(HostApplication.ApplicationState.CurrentOpportunity)

            ShowOpportunitySmartNotes(HostApplication.ApplicationState.CurrentOpportunity)

            ShowNotes()
        Catch ex As Exception
            LogError.Write(ex, "HostApplication_CurrentOpportunityChanged")
        End Try

    End Sub

    ''' <summary>
    ''' Like the contact version it uses the cached FieldCompleted; in addition it skips the loop
    ''' when the entity list is Nothing.
    ''' </summary>
    Private Sub ShowOpportunityManualNotes(ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity)
        Try

            If Not EntityManagerSmartNotes Is Nothing Then
                EntityListSmartNotes = CustomSubEntity.GetEntityList(EntityManagerSmartNotes, CurrentOpportunity, Nothing, Nothing)
                If Not EntityListSmartNotes Is Nothing Then


                    For Each SmartNote As CustomSubEntityGallanex In EntityListSmartNotes

                        If FieldCompleted.GetValue(SmartNote) = False Then

                            If Not CurrentNotesOpenIDs.Contains(SmartNote.ID) Then

                                CurrentNotesOpenIDs.Add(SmartNote.ID)

                                SmartNoteItemEdit(HostApplication, HostFramework, SmartNote, EntityManagerSmartNotes, PreferencesDIT, PreferencesEntity, PreferencesSNFA, False)

                            End If

                        End If

                    Next
                End If
            End If

        Catch ex As Exception
            LogError.Write(ex, "ShowOpportunityManualNotes")
        End Try

    End Sub


#Region " ShowOpportunitySmartNotes "

    ''' <summary>
    ''' Opportunity rule scan with Category OPPORTUNITIES and .ORY lookup files.
    ''' </summary>
    Private Sub ShowOpportunitySmartNotes(ByVal CurrentOpportunity As Act.Framework.Opportunities.Opportunity)
        Try

            For Each row As DataRow In oDSSmartRules.Tables(0).Rows

                If row("Category").ToString.ToUpper = "OPPORTUNITIES".ToUpper Then
                    Dim Expired As Boolean = False
                    If row("Expires") IsNot DBNull.Value Then
                        If row("Expires") <= Date.Now().Date And row("Expires") <> DateTime.MinValue Then
                            Expired = True
                        End If
                    End If

                    If row("isEnabled") = True And Expired = False Then


                        Try

                            Dim Interval As String = 0 ' 2 = chkOpenOpportunities

                            Dim directory As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Queries\")
                            ' Only opportunity query files are listed for these rules.
                            Dim mask As String = "*.ORY"
                            Dim files As System.IO.FileInfo() = directory.GetFiles(mask)

                            Dim strTmp As String = String.Empty

                            Dim QryFilenames As String = CStr(row("QryFilenames"))

                            For Each fileInfo As System.IO.FileInfo In files
                                If QryFilenames.ToUpper.Contains(";" & fileInfo.Name.ToUpper) Then

                                    Dim QueryFileStream As System.IO.FileStream = New System.IO.FileStream(fileInfo.FullName, System.IO.FileMode.Open)
                                    Dim LookupCriteria As Act.Framework.Lookups.Criteria()

                                    Try
                                        LookupCriteria = HostFramework.Lookups.LoadLookupCriteria(QueryFileStream)
                                    Finally
                                        QueryFileStream.Close()
                                    End Try

                                    Dim OpportunityLookup As Act.Framework.Lookups.OpportunityLookup
                                    OpportunityLookup = HostFramework.Lookups.LookupOpportunitiesReplace(LookupCriteria)

                                    If OpportunityLookup.GetOpportunities(Nothing).Contains(HostApplication.ApplicationState.CurrentOpportunity) Then
                                        Me.CreateNote(Nothing, Nothing, Nothing, CurrentOpportunity, row, "sFilterString")
                                        Exit For
                                    End If

                                End If

                            Next

                        Catch ex As Exception
                            LogError.Write(ex, "TRY:ShowOpportunitySmartNotes")
                        End Try
                    End If


                End If

            Next

        Catch ex As Exception
            LogError.Write(ex, "ShowOpportunitySmartNotes")
        End Try

        ShowNotes()
    End Sub


#End Region

    ''' <summary>
    ''' Builds one rule note from a rule row. Value1 is merged against the record, [FilterString]
    ''' and [FilterName] are substituted, and the form is either placed at the row's saved bounds or
    ''' stacked from the last default-placed note. It is added to a tracking list but not shown, so
    ''' callers rely on a later ShowNotes.
    ''' </summary>
    Private Sub CreateNote(ByVal Contact As Act.Framework.Contacts.Contact, ByVal Company As Act.Framework.Companies.Company, ByVal Group As Act.Framework.Groups.Group, ByVal Opportunity As Act.Framework.Opportunities.Opportunity, ByVal row As DataRow, ByVal FilterString As String)
        Try

            ' Only the contact goes to the constructor; the other record kinds are set as
            ' properties. The ShowXSmartNotes callers pass exactly one of the four records and
            ' Nothing for the rest.
            Dim MergeDoc As New Gallanex.Common.DocEngine.MergeDocuments(HostApplication, HostFramework, Contact)
            MergeDoc.CurrentCompany = Company
            MergeDoc.CurrentGroup = Group
            MergeDoc.CurrentOpportunity = Opportunity

            ' The raw Value1 is kept when the merge throws, so the note still appears with
            ' unmerged placeholder text.
            Dim strParsedText As String = row("Value1")

            Try
                ' Fields are merged between the < and > delimiters, using the print preferences
                ' loaded by LoadPreferences.
                strParsedText = MergeDoc.MergeStringUsingBrackets(row("Value1"), "<", ">", Contact, PreferencesPrint)

            Catch ex As Exception

            End Try

            Try

                ' Token replacement is case-sensitive; if it fails, the merged text is left as it
                ' was.
                strParsedText = strParsedText.Replace("[FilterString]", FilterString)
                strParsedText = strParsedText.Replace("[FilterName]", row("Key"))

            Catch ex As Exception

            End Try

            Dim CreateChildForm As New frmBaseNote(row("Secondstillfade"), Me.PreferencesSNFA)

            CreateChildForm.NoteRTF = strParsedText

            'set Form's location & size if exists
            If Convert.ToInt32(row("Top")) > 0 And Convert.ToInt32(row("Left")) > 0 And Convert.ToInt32(row("Width")) > 0 And Convert.ToInt32(row("Height")) > 0 Then
                ' Saved bounds are used only when Top, Left, Width and Height are all positive; a
                ' Left of 0, for example, falls through to the stacking path.
                CreateChildForm.SetBounds(Convert.ToInt32(row("Left")), Convert.ToInt32(row("Top")), Convert.ToInt32(row("Width")), Convert.ToInt32(row("Height")))

                ' After SetBounds the form is clamped to at least 30 wide and 60 high, so a saved
                ' 10 by 20 becomes 30 by 60.
                If CreateChildForm.Width < 30 Then CreateChildForm.Width = 30
                If CreateChildForm.Height < 60 Then CreateChildForm.Height = 60

                ' Notes with saved bounds go into the Shared list and never take part in the
                ' default stacking below.
                CurrentUserPositionedForms.Add(CreateChildForm)
            Else

                ' Stacking puts the new note directly above the last default-placed note, at its X
                ' and at its Y minus its height. With the last note at (800, 500) and 200 high,
                ' the new one lands at (800, 300). The first default note keeps the form's own
                ' start location.
                If CurrentDefaultPlacedForms.Count > 0 Then

                    Dim l As Integer = CType(CurrentDefaultPlacedForms.Item(CurrentDefaultPlacedForms.Count - 1), frmBaseNote).Location.X
                    Dim t As Integer = CType(CurrentDefaultPlacedForms.Item(CurrentDefaultPlacedForms.Count - 1), frmBaseNote).Location.Y - CType(CurrentDefaultPlacedForms.Item(CurrentDefaultPlacedForms.Count - 1), frmBaseNote).Height
                    ' When the stack would go above the top edge, a new column starts to the left
                    ' at the first note's Y. A last note at (800, 100), 200 by 200, gives t =
                    ' -100, so l becomes 600 and t the first note's Y.
                    If t < 0 Then
                        l = CType(CurrentDefaultPlacedForms.Item(CurrentDefaultPlacedForms.Count - 1), frmBaseNote).Location.X - CType(CurrentDefaultPlacedForms.Item(CurrentDefaultPlacedForms.Count - 1), frmBaseNote).Width
                        t = CType(CurrentDefaultPlacedForms.Item(0), frmBaseNote).Location.Y
                    End If

                    ' If the new column would start left of zero, X is reset to the first note's X
                    ' minus half its width; the division gives a Double that CType rounds to an
                    ' Integer.
                    If l < 0 Then
                        l = CType(CType(CurrentDefaultPlacedForms.Item(0), frmBaseNote).Location.X - (CType(CurrentDefaultPlacedForms.Item(0), frmBaseNote).Width / 2), Integer)
                    End If

                    CreateChildForm.Location = New Point(l, t)
                End If

                ' Added after placement, so the next default note stacks above this one.
                CurrentDefaultPlacedForms.Add(CreateChildForm)
            End If

            ' Colours and footer are applied after placement; the footer shows the rule's Key.
            CreateChildForm.BackColorGradient(row("Color1"), row("Color2"))
            CreateChildForm.FooterText = row("Key")

        Catch ex As Exception
            LogError.Write(ex, "CreateNote")
        End Try


    End Sub

    ''' <summary>
    ''' Maps a named period to its start instant. Week periods start on Sunday because DayOfWeek
    ''' counts Sunday as 0. Other text is tried first as a day offset from today, then as a date,
    ''' and falls back to the earliest default date. A Nothing argument returns the default Date.
    ''' </summary>
    Private Function GetFilterStartDate(ByVal DateType As String) As Date
        Try
            'Start date

            If DateType Is Nothing Then
                GetFilterStartDate = Nothing
                Exit Function
            End If

            ' The earliest and latest default dates bound the open-ended periods; only the
            ' earliest one is used in this function.
            Dim strDefaultPastDate As String = "1/1/1753 12:00:00 AM"
            Dim strDefaultFutureDate As String = "1/1/9999 11:59:59 PM"

            ' The match ignores case, since each Case label is upper-cased as well.
            Select Case DateType.ToString.ToUpper

                ' Start of Today is one millisecond before today's midnight, that is 23:59:59.999
                ' yesterday.
                Case "Today".ToUpper 'vbipStartOfToday
                    'where startdate >= start of today and end date <= end of today

                    GetFilterStartDate = Date.Today.AddMilliseconds(-1)

                    Exit Function

                ' Tomorrow and Future both start at tomorrow's midnight.
                Case "Tomorrow".ToUpper 'vbipStartOfTomorrow
                    'where startdate >= start of tomorrow and end date <= end of tomorrow

                    GetFilterStartDate = Date.Today.AddDays(1)

                    Exit Function

                ' Yesterday starts at yesterday's midnight, without the millisecond offset used
                ' for Today.
                Case "Yesterday".ToUpper 'vbipStartOfYesterday
                    'where startdate >= start of yesterday and end date <= end of yesterday

                    GetFilterStartDate = Date.Today.AddDays(-1)

                    Exit Function

                ' Past and Today and Past both open at the earliest default date.
                Case "Past".ToUpper 'vbipStartofPast
                    'where date <= start of today

                    GetFilterStartDate = Date.Parse(strDefaultPastDate)

                    Exit Function

                Case "Future".ToUpper 'vbipStartOFFuture
                    'where date >= end of today

                    GetFilterStartDate = Date.Today.AddDays(1)


                    Exit Function

                ' Today and Future starts exactly at today's midnight.
                Case "Today and Future".ToUpper 'vbipTodayAndFuture
                    'where date >= start of today

                    GetFilterStartDate = Date.Today


                    Exit Function

                Case "Today and Past".ToUpper 'vbipTodayAndPast
                    'where date <= end of today

                    GetFilterStartDate = Date.Parse(strDefaultPastDate)


                    Exit Function

                ' Seven days before today minus one tick: with today the 10th, the start is just
                ' before midnight on the 3rd.
                Case "Today and Last 7 days".ToUpper 'vbipTodayAndLast7Days
                    'where date >= 7 days ago

                    GetFilterStartDate = Date.Today.AddDays(-7).Subtract(New TimeSpan(1))


                    Exit Function

                ' Same pattern over 30 days: with today 31 March, the start is one tick before
                ' midnight on 1 March.
                Case "Today and Last 30 days".ToUpper 'vbipTodayAndLast30Days
                    'where date >= 30 days ago

                    GetFilterStartDate = Date.Today.AddDays(-30).Subtract(New TimeSpan(1))


                    Exit Function

                ' Last Week on a Wednesday (DayOfWeek 3): today minus 3 days is this week's
                ' Sunday, and 7 more days back gives the previous Sunday.
                Case "Last Week".ToUpper 'vbipLastWeek
                    'where date >= start of last week and end of last week

                    GetFilterStartDate = Date.Today.AddDays(0 - Date.Today.DayOfWeek).AddDays(-7)


                    Exit Function

                ' First day of the previous month, built from Now; in January, AddMonths(-1) gives
                ' 1 December of the previous year.
                Case "Last Month".ToUpper 'vbipLastMonth
                    'where date >= start of last month and end of last month

                    GetFilterStartDate = New DateTime(Now.Year, Now.Month, 1).AddMonths(-1)


                    Exit Function

                ' This week's Sunday at midnight; on a Sunday it is today.
                Case "Current Week".ToUpper 'vbipCurrentWeek
                    'where date >= start of this week and end of this week

                    GetFilterStartDate = Date.Today.AddDays(0 - Date.Today.DayOfWeek)


                    Exit Function

                ' Day 1 of the current month at midnight.
                Case "Current Month".ToUpper 'vbipCurrentmonth
                    'where date >= start of this month and end of this month

                    GetFilterStartDate = New DateTime(Now.Year, Now.Month, 1)


                    Exit Function

                ' The Sunday one week after this week's Sunday.
                Case "Next Week".ToUpper 'vbipNextWeek
                    'where date >= start of next week and end of next week

                    GetFilterStartDate = Date.Today.AddDays(0 - Date.Today.DayOfWeek).AddDays(7)


                    Exit Function


                ' First day of next month; in December it becomes 1 January of the next year.
                Case "Next Month".ToUpper 'vbipNextMonth
                    'where date >= start of next month and end of this month

                    GetFilterStartDate = New DateTime(Now.Year, Now.Month, 1).AddMonths(1)


                    Exit Function

                ' Free text: "3" starts at midnight three days from today and "-2" two days ago.
                ' Text that is not a number is parsed as a date, and anything unparseable starts
                ' at the earliest default date.
                Case Else

                    'START OF DATE ENTERED 
                    Try
                        ' CDbl accepts fractions, so "1.5" starts at midday tomorrow.
                        GetFilterStartDate = (Now().Date.AddDays(CDbl(DateType)))


                        Exit Function
                    Catch ex As Exception
                        Try
                            ' A parsed date keeps any time part it was given.
                            GetFilterStartDate = Date.Parse(DateType)

                            Exit Function
                        Catch exx As Exception
                            GetFilterStartDate = Date.Parse(strDefaultPastDate)

                            Exit Function
                        End Try
                    End Try
            End Select

        Catch ex As Exception
            LogError.Write(ex, "GetFilterStartDate")
        End Try

    End Function


    ''' <summary>
    ''' End-instant counterpart of GetFilterStartDate. Day ranges end one tick before the next
    ''' midnight, while most week and month ranges end exactly on the boundary of the following
    ''' period. Unparseable text ends at the latest default date.
    ''' </summary>
    Private Function GetFilterEndDate(ByVal DateType As String) As Date
        Try

            'End date

            If DateType Is Nothing Then
                GetFilterEndDate = Nothing
                Exit Function
            End If

            Dim strDefaultPastDate As String = "1/1/1753 12:00:00 AM"
            Dim strDefaultFutureDate As String = "1/1/9999 11:59:59 PM"

            Select Case DateType.ToString.ToUpper

                ' Today ends at midnight plus one day minus one tick, that is 23:59:59.9999999
                ' today.
                Case "Today".ToUpper 'vbipStartOfToday
                    'where startdate >= start of today and end date <= end of today

                    GetFilterEndDate = ((New DateTime(Date.Today.Year, Date.Today.Month, Date.Today.Day)).AddDays(1)).Subtract(New TimeSpan(1))

                    Exit Function

                ' Tomorrow ends one tick before the midnight two days ahead.
                Case "Tomorrow".ToUpper 'vbipStartOfTomorrow
                    'where startdate >= start of tomorrow and end date <= end of tomorrow

                    GetFilterEndDate = ((New DateTime(Date.Today.Year, Date.Today.Month, Date.Today.Day)).AddDays(2)).Subtract(New TimeSpan(1))


                    Exit Function

                ' Yesterday ends one tick before today's midnight.
                Case "Yesterday".ToUpper 'vbipStartOfYesterday
                    'where startdate >= start of yesterday and end date <= end of yesterday

                    GetFilterEndDate = (New DateTime(Date.Today.Year, Date.Today.Month, Date.Today.Day)).Subtract(New TimeSpan(1))

                    Exit Function

                ' Past ends at today's midnight.
                Case "Past".ToUpper 'vbipStartofPast
                    'where date <= start of today

                    GetFilterEndDate = Date.Today


                    Exit Function

                ' Future and Today and Future both end at the latest default date.
                Case "Future".ToUpper 'vbipStartOFFuture
                    'where date >= end of today

                    GetFilterEndDate = Date.Parse(strDefaultFutureDate)


                    Exit Function

                Case "Today and Future".ToUpper 'vbipTodayAndFuture
                    'where date >= start of today

                    GetFilterEndDate = Date.Parse(strDefaultFutureDate)

                    Exit Function

                Case "Today and Past".ToUpper 'vbipTodayAndPast
                    'where date <= end of today

                    GetFilterEndDate = (New DateTime(Date.Today.Year, Date.Today.Month, Date.Today.Day)).AddDays(1).Subtract(New TimeSpan(1))

                    Exit Function

                Case "Today and Last 7 days".ToUpper 'vbipTodayAndLast7Days
                    'where date >= 7 days ago

                    GetFilterEndDate = (New DateTime(Date.Today.Year, Date.Today.Month, Date.Today.Day)).AddDays(1).Subtract(New TimeSpan(1))


                    Exit Function

                Case "Today and Last 30 days".ToUpper 'vbipTodayAndLast30Days
                    'where date >= 30 days ago

                    GetFilterEndDate = (New DateTime(Date.Today.Year, Date.Today.Month, Date.Today.Day)).AddDays(1).Subtract(New TimeSpan(1))

                    Exit Function

                ' Last Week ends on this week's Sunday at midnight: on a Wednesday, 7 - 3 = 4 days
                ' ahead, then 7 back, lands three days before today.
                Case "Last Week".ToUpper 'vbipLastWeek
                    'where date >= start of last week and end of last week

                    GetFilterEndDate = Date.Today.AddDays(7 - Date.Today.DayOfWeek).AddDays(-7)


                    Exit Function

                ' Last Month ends on the first day of the current month at midnight.
                Case "Last Month".ToUpper 'vbipLastMonth
                    'where date >= start of last month and end of last month

                    GetFilterEndDate = New DateTime(Now.Year, Now.Month, 1)

                    Exit Function

                ' Current Week ends at the midnight of next Sunday; on a Wednesday that is four
                ' days ahead.
                Case "Current Week".ToUpper 'vbipCurrentWeek
                    'where date >= start of this week and end of this week

                    GetFilterEndDate = (New DateTime(Date.Today.Year, Date.Today.Month, Date.Today.Day)).AddDays(7 - Date.Today.DayOfWeek)

                    Exit Function

                ' Current Month ends on the first day of next month at midnight.
                Case "Current Month".ToUpper 'vbipCurrentmonth
                    'where date >= start of this month and end of this month

                    GetFilterEndDate = New DateTime(Now.Year, Now.Month, 1).AddMonths(1)


                    Exit Function

                ' Next Week ends two weeks after this week's Sunday.
                Case "Next Week".ToUpper 'vbipNextWeek
                    'where date >= start of next week and end of next week

                    GetFilterEndDate = Date.Today.AddDays(0 - Date.Today.DayOfWeek).AddDays(14)

                    Exit Function

                ' Next Month ends one second before the first of the month after next; in March
                ' that is 30 April 23:59:59.
                Case "Next Month".ToUpper 'vbipNextMonth
                    'where date >= start of next month and end of this month

                    GetFilterEndDate = New DateTime(Now.Year, Now.Month, 1).AddMonths(2).AddSeconds(-1)

                    Exit Function


                ' Numeric text ends one tick before the midnight after the offset day: "3" ends at
                ' 23:59:59.9999999 three days from today.
                Case Else
                    'END OF DATE ENTERED
                    Try
                        GetFilterEndDate = (Now().Date.AddDays(CDbl(DateType)).AddDays(1)).Subtract(New TimeSpan(1))


                        Exit Function

                    Catch ex As Exception
                        Try
                            ' A date string ends one tick before the midnight that follows it; a
                            ' date given with a time is shifted from that time instead.
                            GetFilterEndDate = (Date.Parse(DateType).AddDays(1)).Subtract(New TimeSpan(1))


                            Exit Function

                        Catch exx As Exception
                            GetFilterEndDate = Date.Parse(strDefaultFutureDate)


                            Exit Function
                        End Try
                    End Try
            End Select

        Catch ex As Exception
            LogError.Write(ex, "GetFilterStartDate")
        End Try

    End Function

    ''' <summary>
    ''' Recurses through each condition in tar condition as you
    ''' passed in a SQL Filter Condition
    ''' </summary> 
    Private Function GetFilterCondition(ByVal con As Janus.Data.IJanusCondition) As String
        ' Builds the fragment from the node's own field test, then appends each child joined by
        ' its logical operator, recursing into children. Any exception discards the whole result
        ' and returns an empty string.
        Try
            Dim sFilter As String = ""
            Dim sSubFilter As String = ""
            Dim IsDateField As Boolean = False

            If Not con Is Nothing Then
                If Not con.Field Is Nothing Then
                    Dim sValue1 As String = ""
                    If Not con.Value1 Is Nothing Then
                        sValue1 = con.Value1.ToString
                    End If
                    ' The field Key is written unquoted as the column name, and an operator and
                    ' value are appended to it below.
                    sFilter &= " " & con.Field.Key

                    ' The field's DataTypeCode decides between the date form and the quoted-text
                    ' form.
                    If con.Field.DataTypeCode = TypeCode.DateTime Then
                        IsDateField = True
                    Else
                        IsDateField = False
                    End If


                    'ONLY FOR THE GRID. ADD Preference time to ACT 6
                    If IsDateField Then



                        ' Dates become a whole-day count from 1 January 1900 inside a cast: a
                        ' value of 11 January 1900 gives 10, and operator 0 then produces =cast(10
                        ' as datetime). DateDiff counts days, so any time of day is dropped, and
                        ' an empty or Nothing value gives 0.
                        Dim NEWUSDate As Long = 0

                        If Not con.Value1 Is Nothing AndAlso Not con.Value1.ToString = "" Then

                            NEWUSDate = DateDiff("d", New Date(1900, 1, 1), Date.Parse(con.Value1.ToString))
                        End If

                        ' Operators 10, 11, 8 and 0 all become equality for dates, and 9 and 1
                        ' become inequality.
                        If con.ConditionOperator = 10 OrElse con.ConditionOperator = 11 OrElse con.ConditionOperator = 8 OrElse con.ConditionOperator = 0 Then  'EQUAL And LIke

                            sFilter &= "=cast(" & NEWUSDate.ToString & " as datetime)"
                        ElseIf con.ConditionOperator = 9 OrElse con.ConditionOperator = 1 Then
                            sFilter &= "<>cast(" & NEWUSDate.ToString & " as datetime)"
                        ElseIf con.ConditionOperator = 2 Then
                            sFilter &= ">cast(" & NEWUSDate.ToString & " as datetime)"
                        ElseIf con.ConditionOperator = 4 Then
                            sFilter &= ">=cast(" & NEWUSDate.ToString & " as datetime)"
                        ElseIf con.ConditionOperator = 3 Then
                            sFilter &= "<cast(" & NEWUSDate.ToString & " as datetime)"
                        ElseIf con.ConditionOperator = 5 Then
                            sFilter &= "<=cast(" & NEWUSDate.ToString & " as datetime)"
                        ElseIf con.ConditionOperator = 14 Then
                            ' For dates, 14 and 15 are appended after the column as Is Null and Is
                            ' not Null.
                            sFilter &= " Is Null "

                        ElseIf con.ConditionOperator = 15 Then
                            sFilter &= " Is not Null "

                        End If


                    Else
                        ' Text values have single quotes doubled before being quoted: StartsWith
                        ' on Name with O'Brien gives " Name like 'O''Brien%'".
                        If con.ConditionOperator = 10 Then '.StartsWith Then
                            sFilter &= " like '" & sValue1.Replace("'", "''") & "%'"

                        ElseIf con.ConditionOperator = 11 Then '.EndsWith Then
                            sFilter &= " like '%" & sValue1.Replace("'", "''") & "'"

                        ElseIf con.ConditionOperator = 8 Then '.Contains Then
                            sFilter &= " like '%" & sValue1.Replace("'", "''") & "%'"

                        ElseIf con.ConditionOperator = 9 Then '.DoesNotContain Then
                            sFilter &= " not like '%" & sValue1.Replace("'", "''") & "%'"

                        ElseIf con.ConditionOperator = 0 Then '.Equals Then
                            sFilter &= "='" & sValue1.Replace("'", "''") & "'"

                        ElseIf con.ConditionOperator = 1 Then '.NotEquals
                            sFilter &= "<> '" & sValue1.Replace("'", "''") & "'"

                        ElseIf con.ConditionOperator = 2 Then '.GreaterThan Then
                            sFilter &= " > '" & sValue1.Replace("'", "''") & "'"

                        ElseIf con.ConditionOperator = 4 Then '.GreaterThanEqual Then
                            sFilter &= " >= '" & sValue1.Replace("'", "''") & "'"

                        ElseIf con.ConditionOperator = 3 Then '.LessThan
                            sFilter &= " < '" & sValue1.Replace("'", "''") & "'"

                        ElseIf con.ConditionOperator = 5 Then '.LessThanEqual
                            sFilter &= " <= '" & sValue1.Replace("'", "''") & "'"

                        ElseIf con.ConditionOperator = 14 Then 'Empty
                            ' Empty and Not Empty assign rather than append, replacing the column
                            ' text written above with an isnull test that treats NULL and ''
                            ' alike.
                            sFilter = " isnull(" & con.Field.Key & ",'')=''"

                        ElseIf con.ConditionOperator = 15 Then 'Not Empty
                            sFilter = " isnull(" & con.Field.Key & ",'')<>''"
                        End If


                    End If


                End If

                ' Children come next: a LogicalOperator of 0 is changed to And on the condition
                ' object itself, so the caller's tree is modified.
                If con.Conditions.Count > 0 Then
                    For Each C As Janus.Data.IJanusCondition In con.Conditions
                        If C.LogicalOperator = 0 Then
                            C.LogicalOperator = Janus.Data.LogicalOperator.And
                        End If

                        ' A child that has its own children is wrapped in parentheses, so a nested
                        ' group such as (A OR B) keeps its precedence.
                        If C.Conditions.Count > 0 Then ' Has sub conditions 
                            sSubFilter = "("
                        Else
                            sSubFilter = ""
                        End If

                        sSubFilter &= GetFilterCondition(C)
                        If C.Conditions.Count > 0 Then
                            sSubFilter &= ")" ' Has sub conditions 
                        End If

                        ' A child that produces no text is skipped together with its operator.
                        If Not sSubFilter = "" Then

                            ' The operator name is upper-cased, so And is written as " AND "
                            ' between fragments.
                            sFilter &= " " & C.LogicalOperator.ToString.ToUpper & " "
                            sFilter &= sSubFilter


                        End If

                    Next


                End If

            End If

            Return sFilter

        Catch ex As Exception
            LogError.Write(ex, "GetFilterCondition")
        End Try

        ' Reached only after an exception in the Try.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Adopts a stored-note editor as it opens, handling only forms for the sticky table. The form
    ''' is hidden at opacity 0 and tracked in CurrentManualNotesForms, so ShowNotes reveals it
    ''' later, after its colours, borderless text box and saved position and size have been applied.
    ''' </summary>
    Private Sub ToolkitEvent_frmSubEntityItemEditSmartNotesOpen(ByVal sender As Object, ByVal e As EventArgs)
        Try

            Dim SmartNote As CustomSubEntityGallanex
            Dim NoteTop As Integer
            Dim NoteLeft As Integer
            Dim NoteWidth As Integer
            Dim NoteHeight As Integer
            Dim NoteRTF2 As CustomControls.RichTextBoxGallanex

            Dim SmartNoteControl As frmSubEntityItemEditSmartNotes = CType(sender, frmSubEntityItemEditSmartNotes)

            ' Forms for other custom tables raise the same shared event and are left alone.
            If SmartNoteControl.GetEntityName.ToUpper = SmartNotesCustomTableName.ToUpper Then
                ' Hiding first means the later colour and position changes are not seen as the
                ' form moves.
                SmartNoteControl.Visible = False
                SmartNoteControl.Opacity() = 0
                CurrentManualNotesForms.Add(SmartNoteControl)

                ' The gradient is applied only when both stored colours are present, and the
                ' entity manager must already be resolved for these field lookups.
                SmartNote = SmartNoteControl.GetEntityItem

                'BACKCOLOR 2
                If Not CustomSubEntity.GetFieldDescriptorByANYString("NoteColor1", EntityManagerSmartNotes).GetValue(SmartNote) = Nothing And CustomSubEntity.GetFieldDescriptorByANYString("NoteColor2", EntityManagerSmartNotes).GetValue(SmartNote) IsNot Nothing Then

                    SmartNoteControl.BackColorGradient( _
                        CustomSubEntity.GetFieldDescriptorByANYString("NoteColor1", EntityManagerSmartNotes).GetValue(SmartNote), _
                        CustomSubEntity.GetFieldDescriptorByANYString("NoteColor2", EntityManagerSmartNotes).GetValue(SmartNote) _
                        )

                End If

                ' The text control named Note_NoDrag loses its border; if the control is missing,
                ' that step is skipped.
                NoteRTF2 = ACTAPPFunctions.FindControl("Note_NoDrag", SmartNoteControl)

                'REMOVE BORDER STYLE WHEN DOCKED
                If NoteRTF2 IsNot Nothing Then

                    NoteRTF2.BorderStyle = BorderStyle.None
                End If


                ' The saved position is used only when both X and Y are non-zero, and the size
                ' only when both width and height are non-zero; X 0 with Y 300 keeps the default
                ' location.
                NoteLeft = CustomSubEntity.GetFieldDescriptorByANYString("NotePositionX", EntityManagerSmartNotes).GetValue(SmartNote)
                NoteTop = CustomSubEntity.GetFieldDescriptorByANYString("NotePositionY", EntityManagerSmartNotes).GetValue(SmartNote)
                NoteWidth = CustomSubEntity.GetFieldDescriptorByANYString("NoteWidth", EntityManagerSmartNotes).GetValue(SmartNote)
                NoteHeight = CustomSubEntity.GetFieldDescriptorByANYString("NoteHeight", EntityManagerSmartNotes).GetValue(SmartNote)


                'set Form's location & size if exists
                If NoteLeft <> 0 And NoteTop <> 0 Then
                    ' Using a saved position also turns off RememberLastPosition and switches to a
                    ' manual start position.
                    SmartNoteControl.RememberLastPosition = False
                    SmartNoteControl.StartPosition = FormStartPosition.Manual
                    SmartNoteControl.Location = New Point(NoteLeft, NoteTop)
                End If

                If NoteWidth <> 0 And NoteHeight <> 0 Then
                    SmartNoteControl.Size = New Size(NoteWidth, NoteHeight)
                End If

            End If

        Catch ex As Exception
            LogError.Write(ex, "ToolkitEvent_frmSubEntityItemEditSmartNotesOpen")
        End Try
    End Sub

    ''' <summary>
    ''' Writes a stored note back when its editor closes; DockNotes also calls it directly. The ID
    ''' leaves the open set and the colours are copied into the record, while position and size are
    ''' copied and saved only while the form is not docked.
    ''' </summary>
    Private Sub ToolkitEvent_frmSubEntityItemEditSmartNotesClose(ByVal sender As Object, ByVal e As EventArgs)
        Try

            Dim SmartNote As CustomSubEntityGallanex

            Dim SmartNoteControl As frmSubEntityItemEditSmartNotes = CType(sender, frmSubEntityItemEditSmartNotes)

            If SmartNoteControl.GetEntityName.ToUpper = SmartNotesCustomTableName.ToUpper Then
                SmartNote = SmartNoteControl.GetEntityItem


                ' An editor with no entity item is ignored, so its ID stays in the open set.
                If SmartNote IsNot Nothing Then

                    'DO NOT SAVE THE POSITION IF ITS DOCKED  
                    Me.CurrentNotesOpenIDs.Remove(SmartNote.ID)


                    ' NoteColor1 and NoteColor2 are stored as ARGB integers, the form the open
                    ' handler passes back to BackColorGradient.
                    CustomSubEntity.GetFieldDescriptorByANYString("NoteColor1", EntityManagerSmartNotes).SetValue(SmartNote, SmartNoteControl.BackColor1.ToArgb)
                    CustomSubEntity.GetFieldDescriptorByANYString("NoteColor2", EntityManagerSmartNotes).SetValue(SmartNote, SmartNoteControl.BackColor2.ToArgb)
                    ' ColorInList gets the first colour's ARGB as an Int32, the same value as
                    ' NoteColor1.
                    CustomSubEntity.GetFieldDescriptorByANYString("ColorInList", EntityManagerSmartNotes).SetValue(SmartNote, Convert.ToInt32(SmartNoteControl.BackColor1.ToArgb))


                    If SmartNoteControl.isDocked = False Then
                        CustomSubEntity.GetFieldDescriptorByANYString("NotePositionX", EntityManagerSmartNotes).SetValue(SmartNote, SmartNoteControl.Location.X)
                        CustomSubEntity.GetFieldDescriptorByANYString("NotePositionY", EntityManagerSmartNotes).SetValue(SmartNote, SmartNoteControl.Location.Y)
                        CustomSubEntity.GetFieldDescriptorByANYString("NoteWidth", EntityManagerSmartNotes).SetValue(SmartNote, SmartNoteControl.Size.Width)
                        CustomSubEntity.GetFieldDescriptorByANYString("NoteHeight", EntityManagerSmartNotes).SetValue(SmartNote, SmartNoteControl.Size.Height)

                        ' Update runs only when the dialog result is not Ignore and the record has
                        ' a LastModified value, that is, it has been stored before. Colour changes
                        ' on a docked note are set on the object but not saved here.
                        If SmartNoteControl.DialogResult <> DialogResult.Ignore Then 'means button X was clicked
                            If SmartNote.LastModified <> DateTime.MinValue Then
                                SmartNote.Update()
                            End If
                        End If

                    End If


                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "ToolkitEvent_frmSubEntityItemEditSmartNotesClose")
        End Try

    End Sub

    ''' <summary>
    ''' Subscribes the view, record and note-form handlers. Calling RemoveHandlers first keeps a
    ''' second logon from attaching every handler twice.
    ''' </summary>
    Public Sub AddHandlers()

        RemoveHandlers()

        Try

            ' With the toolkit DLL present, view changes come from the toolkit's ViewChanged event
            ' instead of the host's, so a single source calls ACTAPP_CurrentViewChanged.
            If System.IO.File.Exists(System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex.UI.Impact.v5.dll") Then
                AddHandler Gallanex.Common.Toolkit.Views.ViewChanged, AddressOf ACTAPP_CurrentViewChanged
            Else
                AddHandler HostApplication.CurrentViewChanged, AddressOf ACTAPP_CurrentViewChanged
            End If

            'be notified of when to open, allows running in the background
            AddHandler HostApplication.CurrentCompanyChanged, AddressOf HostApplication_CurrentCompanyChanged
            ' Each record handler guards itself with the master switch, the product mode and the
            ' cached ID, so extra events for the same record do nothing.
            AddHandler HostApplication.CurrentContactChanged, AddressOf HostApplication_CurrentContactChanged
            AddHandler HostApplication.CurrentGroupChanged, AddressOf HostApplication_CurrentGroupChanged
            AddHandler HostApplication.CurrentOpportunityChanged, AddressOf HostApplication_CurrentOpportunityChanged


            'All the various notes 
            AddHandler Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes.FormOpen, AddressOf ToolkitEvent_frmSubEntityItemEditSmartNotesOpen
            AddHandler Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes.FormClose, AddressOf ToolkitEvent_frmSubEntityItemEditSmartNotesClose
            AddHandler Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes.BtnNewClick, AddressOf BtnNewClick_Clicked
            AddHandler Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes.btnColorClick, AddressOf btnColorClick_Clicked
            AddHandler Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes.btnDockAllClick, AddressOf btnDockClick_Clicked
            AddHandler Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes.btnUnDockAllClick, AddressOf btnUnDockClick_Clicked
            AddHandler Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes.btnHideAllClick, AddressOf btnHideAllClick_Clicked
            AddHandler Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes.btnShowAllClick, AddressOf btnShowAllClick_Clicked


            ' For rule-note forms, only the dock, undock, hide and show-all events are wired, and
            ' they reach the same handlers as the editor forms.
            AddHandler Gallanex.Common.Classes.frmBaseNote.btnUnDockAllClick, AddressOf btnUnDockClick_Clicked
            AddHandler Gallanex.Common.Classes.frmBaseNote.btnDockAllClick, AddressOf btnDockClick_Clicked
            AddHandler Gallanex.Common.Classes.frmBaseNote.btnHideAllClick, AddressOf btnHideAllClick_Clicked
            AddHandler Gallanex.Common.Classes.frmBaseNote.btnShowAllClick, AddressOf btnShowAllClick_Clicked


        Catch ex As Exception
            LogError.Write(ex, "AddHandlers")
        End Try

    End Sub

    ''' <summary>
    ''' Removes handlers from both view-change sources, whichever one AddHandlers used; removing a
    ''' handler that was never added has no effect.
    ''' </summary>
    Public Sub RemoveHandlers()

        Try

            RemoveHandler Gallanex.Common.Toolkit.Views.ViewChanged, AddressOf ACTAPP_CurrentViewChanged
            RemoveHandler HostApplication.CurrentViewChanged, AddressOf ACTAPP_CurrentViewChanged

            'BE NOTIFIED OF WHEN TO OPEN, ALLOWS RUNNING IN THE BACKGROUND
            RemoveHandler HostApplication.CurrentCompanyChanged, AddressOf HostApplication_CurrentCompanyChanged
            RemoveHandler HostApplication.CurrentContactChanged, AddressOf HostApplication_CurrentContactChanged
            RemoveHandler HostApplication.CurrentGroupChanged, AddressOf HostApplication_CurrentGroupChanged
            RemoveHandler HostApplication.CurrentOpportunityChanged, AddressOf HostApplication_CurrentOpportunityChanged


            'ALL THE VARIOUS NOTES 
            RemoveHandler Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes.FormOpen, AddressOf ToolkitEvent_frmSubEntityItemEditSmartNotesOpen
            RemoveHandler Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes.FormClose, AddressOf ToolkitEvent_frmSubEntityItemEditSmartNotesClose
            RemoveHandler Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes.BtnNewClick, AddressOf BtnNewClick_Clicked
            RemoveHandler Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes.btnColorClick, AddressOf btnColorClick_Clicked
            RemoveHandler Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes.btnDockAllClick, AddressOf btnDockClick_Clicked
            RemoveHandler Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes.btnUnDockAllClick, AddressOf btnUnDockClick_Clicked
            RemoveHandler Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes.btnHideAllClick, AddressOf btnHideAllClick_Clicked
            RemoveHandler Gallanex.Common.Classes.frmSubEntityItemEditSmartNotes.btnShowAllClick, AddressOf btnShowAllClick_Clicked

            RemoveHandler Gallanex.Common.Classes.frmBaseNote.btnUnDockAllClick, AddressOf btnUnDockClick_Clicked
            RemoveHandler Gallanex.Common.Classes.frmBaseNote.btnDockAllClick, AddressOf btnDockClick_Clicked
            RemoveHandler Gallanex.Common.Classes.frmBaseNote.btnHideAllClick, AddressOf btnHideAllClick_Clicked
            RemoveHandler Gallanex.Common.Classes.frmBaseNote.btnShowAllClick, AddressOf btnShowAllClick_Clicked


        Catch ex As Exception
            LogError.Write(ex, "RemoveHandlers")
        End Try
    End Sub


    ''' <summary>
    ''' Forces a reload of the current detail view's notes by clearing its cached ID and calling its
    ''' changed handler; other views are left unchanged.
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
                Case Else
            End Select

        Catch ex As Exception
            LogError.Write(ex, "ReOpenNotes")
        End Try
    End Sub

    ''' <summary>
    ''' Shows hidden tracked forms without reloading anything.
    ''' </summary>
    Private Sub OpenNotes()
        ShowNotes()
    End Sub

    ''' <summary>
    ''' Closes notes, reloads preferences, warns on Trial or TrialExpired, and shows the settings
    ''' and About dialog modally. Afterwards it reloads preferences and reopens notes, so edits made
    ''' in the dialog take effect at once.
    ''' </summary>
    Private Sub OpenAbout()
        Try


            CloseNotes()


            ' Loaded before the dialog so it starts from the stored settings rather than from
            ' state left by earlier changes.
            LoadPreferences()

            If ProductMode = Util.ProductMode.TrialExpired Or ProductMode = Util.ProductMode.Trial Then

                Dim strMessage As String = "Smart Notes for Sage ACT! trial has expired."

                MessageBox.Show(strMessage, "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' The dialog receives the current rule dataset, both preference objects and the
            ' schedule; the LoadPreferences call after it replaces the rule dataset and
            ' preferences from storage.
            Dim brSmartNotes As New frmAboutSmartNotes(HostApplication, HostFramework, Util.PluginMode.SmartNotes, Nothing, AssemblyInfo, ProductMode, Util.ApplicationMode.Plugin, String.Empty, String.Empty, PreferencesDIT, PreferencesSNFA, Me.oDSSmartRules, ScheduleEmailAlerts)
            brSmartNotes.ShowDialog()

            LoadPreferences()

            ' Reopening clears the cached ID for the current detail view, so the notes come back
            ' even though the record has not changed.
            ReOpenNotes()

        Catch ex As Exception
            LogError.Write(ex, "OpenAbout")
        End Try


    End Sub

    ''' <summary>
    ''' The editor's New button follows the same path as the toolbar button.
    ''' </summary>
    Private Sub BtnNewClick_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        BigEasyButton_Clicked("")
    End Sub

    ''' <summary>
    ''' Command handler registered for the toolbar URNs. The command string is ignored, and a
    ''' default argument object is raised through AddNote to CreateaNewSmartNote.
    ''' </summary>
    Private Sub BigEasyButton_Clicked(ByVal Command As String)
        RaiseEvent AddNote(New CreateNoteEventArgs)
    End Sub

    ''' <summary>
    ''' Show all from a note form reruns the contact handler with the cached ID cleared, whatever
    ''' the current view; if no contact is current, the handler returns without changes.
    ''' </summary>
    Private Sub btnShowAllClick_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Try
            CurrentContactID = Nothing
            HostApplication_CurrentContactChanged(HostApplication, Nothing)


        Catch ex As Exception
            LogError.Write(ex, "btnShowAllClick_Clicked")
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
    ''' OpenNote is passed on; the other arguments keep their defaults.
    ''' </summary>
    Public Shared Sub CreateNote(ByVal OpenNote As Boolean)
        RaiseEvent AddNote(New CreateNoteEventArgs(OpenNote, Nothing))
    End Sub

    ''' <summary>
    ''' The overloads differ only in which CreateNoteEventArgs constructor they use. Each raises
    ''' AddNote, which reaches CreateaNewSmartNote only after OnLoad.
    ''' </summary>
    Public Shared Sub CreateNote(ByVal OpenNote As Boolean, ByVal NoteText As String)
        RaiseEvent AddNote(New CreateNoteEventArgs(OpenNote, NoteText))
    End Sub

    ''' <summary>
    ''' The full overload carries placement and colours in the argument object; CreateaNewSmartNote
    ''' passes that object to SubEntityItemAdd when OpenNote is True.
    ''' </summary>
    Public Shared Sub CreateNote(ByVal OpenNote As Boolean, ByVal NoteText As String, ByVal FooterText As String, ByVal Secondstillfade As Integer, ByVal Top As Integer, ByVal Left As Integer, ByVal Width As Integer, ByVal Height As Integer, ByVal BackColor As Color, ByVal BackColorGradient As Color)
        RaiseEvent AddNote(New CreateNoteEventArgs(OpenNote, NoteText, FooterText, Secondstillfade, Top, Left, Width, Height, BackColor, BackColorGradient))
    End Sub

    ''' <summary>
    ''' Shows a note immediately, regardless of licence mode or the stored table. A fresh
    ''' preferences object is built, and the form is placed like CreateNote but stacked against
    ''' CurrentUserPositionedForms, which receives every note made here. Errors are rethrown to the
    ''' caller instead of logged.
    ''' </summary>
    Public Shared Sub DisplayNote(ByVal e As CreateNoteEventArgs)
        Try
            ' HostFramework is Nothing until OnLoad runs, so a call before the plugin loads fails
            ' with this message.
            If HostFramework Is Nothing Then
                Throw New Exception("ACT! must be running to create a new note.")
            End If

            Dim frmSmartNote As frmBaseNote
            ' A fresh preferences object is built on each call, because this Shared method cannot
            ' reach the instance's PreferencesSNFA.
            Dim PS As New Preferences_SmartNotes(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\\Gallanex.UI.SmartNotes\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
            frmSmartNote = New frmBaseNote(e.Secondstillfade, PS)
            frmSmartNote.NoteRTF = e.NoteText

            'set Form's location & size if exists
            If e.Top > 0 And e.Left > 0 And e.Width > 0 And e.Height > 0 Then
                ' Bounds from the arguments are used only when all four are positive, then clamped
                ' to at least 30 by 60, as in CreateNote.
                frmSmartNote.SetBounds(e.Left, e.Top, e.Width, e.Height)

                If frmSmartNote.Width < 30 Then frmSmartNote.Width = 30
                If frmSmartNote.Height < 60 Then frmSmartNote.Height = 60

                CurrentUserPositionedForms.Add(frmSmartNote)
            Else

                ' Unbounded notes stack above the last entry of the user-positioned list, which
                ' may be a bounded note. The same column rules as CreateNote apply: a last note at
                ' (800, 100) and 200 high gives t = -100, moving to 800 minus its width at the
                ' first note's Y.
                If CurrentUserPositionedForms.Count > 0 Then

                    Dim l As Integer = CType(CurrentUserPositionedForms.Item(CurrentUserPositionedForms.Count - 1), frmBaseNote).Location.X
                    Dim t As Integer = CType(CurrentUserPositionedForms.Item(CurrentUserPositionedForms.Count - 1), frmBaseNote).Location.Y - CType(CurrentUserPositionedForms.Item(CurrentUserPositionedForms.Count - 1), frmBaseNote).Height
                    If t < 0 Then
                        l = CType(CurrentUserPositionedForms.Item(CurrentUserPositionedForms.Count - 1), frmBaseNote).Location.X - CType(CurrentUserPositionedForms.Item(CurrentUserPositionedForms.Count - 1), frmBaseNote).Width
                        t = CType(CurrentUserPositionedForms.Item(0), frmBaseNote).Location.Y
                    End If

                    ' If that column would start left of zero, X is reset to the first note's X
                    ' minus half its width.
                    If l < 0 Then
                        l = CType(CType(CurrentUserPositionedForms.Item(0), frmBaseNote).Location.X - (CType(CurrentUserPositionedForms.Item(0), frmBaseNote).Width / 2), Integer)
                    End If

                    frmSmartNote.Location = New Point(l, t)
                End If

                CurrentUserPositionedForms.Add(frmSmartNote)
            End If

            ' A BackColorGradient equal to Nothing, which is the empty Color, falls back to
            ' BackColor and gives a flat fill.
            frmSmartNote.BackColorGradient(e.BackColor, _
                    CType(IIf(e.BackColorGradient <> Nothing, e.BackColorGradient, e.BackColor), Color))

            frmSmartNote.FooterText = e.FooterText

            ' The host window owns the form, as it does for the forms ShowNotes reveals.
            frmSmartNote.Show(HostApplication)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Handler for AddNote. In Commercial or NFR mode with the custom tables present, it builds
    ''' preferences, binds the current contact's note list, chooses from the current view the record
    ''' lists the new note is attached to, raises CreateNoteEvent, then opens an editor or saves
    ''' directly. Without the tables it creates them if the user may modify the database, and
    ''' otherwise explains why not. Other modes only get a message.
    ''' </summary>
    Friend Sub CreateaNewSmartNote(ByVal CreateNoteEventArgs As CreateNoteEventArgs)
        Try

            If ProductMode = Util.ProductMode.Commercial Or ProductMode = Util.ProductMode.NFR Then

                'Check we have the custom tables in our database
                If SmartNotesCustomTablesInstalled(HostFramework) Then
                    ' Entity view preferences come from the toolkit folder under Personal, while
                    ' the impact preferences use the SmartNotes folder plus the workgroup path and
                    ' database name when logged on, and the _Startup name otherwise.
                    Dim preferencesName As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\\Gallanex.UI.Toolkit\"
                    Dim dataAreaName As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                    Dim ToolKitWorkingDirectory As String = String.Empty
                    Dim ToolKitDatabaseName As String = "_Startup"

                    If HostFramework.IsLoggedOn Then
                        ToolKitWorkingDirectory = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                        ToolKitDatabaseName = HostFramework.CurrentDatabase
                    End If
                    PreferencesDIT = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\Gallanex.UI.SmartNotes\", ToolKitWorkingDirectory, ToolKitDatabaseName)

                    ' The shared-preferences setting is read from PreferencesDIT as the text TRUE.
                    PreferencesEntity = New Gallanex.Common.Classes.Preferences_View(preferencesName, dataAreaName, HostFramework.CurrentDatabase, SmartNotesCustomTableName, IIf(PreferencesDIT.SharedPreferences = "TRUE", True, False), String.Empty)

                    ' The list is always loaded for the current contact, whatever view is active;
                    ' it feeds the binding source passed to SubEntityItemAdd.
                    EntityList = CustomSubEntity.GetEntityList(EntityManagerSmartNotes, HostApplication.ApplicationState.CurrentContact, Nothing, Nothing)
                    EntityBindingSource = New BindingSource
                    EntityBindingSource.DataSource = EntityList


                    'What if we are in a group activity ?
                    Dim ctktekContacts As Act.Framework.Contacts.ContactList = Nothing
                    Dim ctktekCompanies As Act.Framework.Companies.CompanyList = Nothing
                    Dim ctktekGroups As Act.Framework.Groups.GroupList = Nothing
                    Dim ctktekOpportunities As Act.Framework.Opportunities.OpportunityList = Nothing


                    ' Each detail or list view attaches the note to its current record, while
                    ' views whose Case has no body attach nothing. When no list has been set after
                    ' the Select, the note goes to the user's own contact record.
                    Select Case HostApplication.CurrentViewName
                        Case "Act.UI.ICalendarViewDaily"
                        Case "Act.UI.ICalendarViewMonthly"
                        Case "Act.UI.ICalendarView"
                        Case "Act.UI.ICalendarViewWeekly"
                        Case "Act.UI.ICalendarViewWorkWeek"
                            If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                                ctktekContacts = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                            End If
                        Case "Act.UI.ICompanyDetailView", "Act.UI.ICompanyListView"
                            If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                                ctktekCompanies = HostFramework.Companies.GetCompanyAsCompanyList(HostApplication.ApplicationState.CurrentCompany)
                            End If
                        Case "Act.UI.IContactDetailView", "Act.UI.IContactListView"
                            If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                                ctktekContacts = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                            End If
                        Case "Gallanex.UI.iCustomView"
                        Case "Act.UI.IDashboardView"
                        Case "Act.UI.IEmailView"
                        Case "Act.UI.IGroupDetailView", "Act.UI.IGroupListView"
                            If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                                ctktekGroups = HostFramework.Groups.GetGroupAsGroupList(HostApplication.ApplicationState.CurrentGroup)
                            End If
                        Case "Act.UI.IInternetServicesView"
                        Case "Act.UI.IOpportunityDetailView", "Act.UI.IOpportunityView"
                            Dim CurrentOpportunity As Act.Framework.Opportunities.Opportunity = Nothing
                            If Reflection.Assembly.GetEntryAssembly.GetName.Version > New Version(12, 0, 0, 0) Then
                                CurrentOpportunity = CType(CallByName(HostApplication.ApplicationState, "CurrentOpportunity", CallType.Method), Act.Framework.Opportunities.Opportunity)
                            End If
                            If CurrentOpportunity IsNot Nothing Then
                                ' A one-element Guid array holds the current opportunity's ID for
                                ' the lookup.
                                ctktekOpportunities = HostFramework.Opportunities.GetOpportunities(New Guid(0) {CurrentOpportunity.ID}, Nothing)
                            End If
                        Case "Act.UI.IReportListView"
                        Case "Act.UI.IReportListView"
                        Case "Act.UI.IResourceView"
                            If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                                ctktekContacts = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                            End If
                        Case Else

                            If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                                ctktekContacts = HostFramework.Contacts.GetContactAsContactList(HostApplication.ApplicationState.CurrentContact)
                            End If

                    End Select
                    'NON ACTIVITY 
                    If ctktekContacts Is Nothing And ctktekCompanies Is Nothing And ctktekGroups Is Nothing And ctktekOpportunities Is Nothing Then
                        'NO ONE
                        ctktekContacts = HostFramework.Contacts.GetContactAsContactList(HostFramework.Contacts.GetMyRecord())
                    End If

                    ' Raised before use, so subscribers can change OpenNote, the text or the
                    ' placement on the shared argument object.
                    RaiseEvent CreateNoteEvent(CreateNoteEventArgs)
                    If CreateNoteEventArgs.OpenNote Then
                        ' The editor receives the binding source, the four record lists and all
                        ' three preference objects; a throwaway GridEX instance fills the grid
                        ' parameter.
                        SubEntityItemAdd(HostApplication, HostFramework, Util.EntityViewMode.CustomList, Util.EntityTabMode.None, CreateNoteEventArgs, EntityManagerSmartNotes.ManagedEntity.Name, EntityManagerSmartNotes, EntityBindingSource, Nothing, Nothing, New Janus.Windows.GridEX.GridEX, ctktekContacts, ctktekCompanies, ctktekGroups, ctktekOpportunities, PreferencesDIT, PreferencesEntity, PreferencesSNFA, False)
                    Else
                        ' With OpenNote False no editor opens, and Update is called on whichever
                        ' item the binding source currently points at.
                        EntityBindingSource.Current.Update()
                    End If

                Else
                    'Do we have rights to add tables?
                    If Gallanex.Common.Classes.ACTData.CanUserModifyDatabase(HostFramework) Then
                        ' Users allowed to modify the database go to the three-argument
                        ' SmartNotesCustomTablesInstalled call with the preferences; subscriber
                        ' databases and users without rights get a message instead.
                        SmartNotesCustomTablesInstalled(HostFramework, PreferencesSNFA, PreferencesDIT)
                    ElseIf HostFramework.ActDatabase.IsSubscriber Then
                        MessageBox.Show("You cannot make changes to a remote database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("You do not have privileges to make changes to the database .", "Impact Suite", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                ' ShowNotes runs in both table branches, so hidden tracked notes reappear after
                ' the add.
                ShowNotes()

            Else

                Dim strMessage As String = "Smart Notes for ACT! trial has expired."

                MessageBox.Show(strMessage, "Smart Notes", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If


        Catch ex As Exception
            LogError.Write(ex, "BigEasyButton_Clicked")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds preferences, the rule dataset, the email schedule rules, the manual-notes flag and
    ''' the print preferences, in that order. A failure part way through leaves the earlier ones
    ''' replaced and the later ones as they were.
    ''' </summary>
    Private Sub LoadPreferences()
        Try
            PreferencesSNFA = New Preferences_SmartNotes(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\\Gallanex.UI.SmartNotes\", HostFramework.SupplementalFileManager.Workgroup.Path.ToString)
            ' Replaces the rule table that the ShowXSmartNotes methods scan, so new or edited
            ' rules apply from the next record change.
            oDSSmartRules = PreferencesSNFA.LoadRules()

            ' The schedule is created only if it is missing; an existing instance is reused and
            ' loaded again.
            If ScheduleEmailAlerts Is Nothing Then
                ScheduleEmailAlerts = New Janus.Windows.Schedule.Schedule
            End If
            PreferencesSNFA.LoadRulesEmail(ScheduleEmailAlerts)
            ' The table check runs against HostFramework, so it reflects the database that is
            ' currently logged on.
            ManualNotesEnabled = SmartNotesCustomTablesInstalled(HostFramework)

            PreferencesPrint = New Gallanex.Common.DocEngine.PreferencesDataSet(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\\Gallanex Impact V5\\Gallanex.Common.DocEngine\")

        Catch ex As Exception
            LogError.Write(ex, "LoadPreferences:PreferencesSNFA")
        End Try


    End Sub

    Private Sub SavePreferences()
    End Sub


    ''' <summary>
    ''' Appends one line to a log file under the Personal folder and then breaks into an attached
    ''' debugger. There is no Try, so a missing folder or a locked file throws to the caller.
    ''' </summary>
    Public Shared Sub AppendLog(ByVal LogString As String)
        Dim path As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Computing\SNFALog.txt"

        Dim filewrite As New System.IO.FileStream(path, IO.FileMode.Append, IO.FileAccess.Write)
        Dim strmwtr As New IO.StreamWriter(filewrite)

        strmwtr.BaseStream.Seek(0, IO.SeekOrigin.End)
        strmwtr.WriteLine(LogString)
        strmwtr.Close()

        ' The break happens only under a debugger; otherwise the method returns right after
        ' writing.
        If Debugger.IsAttached Then Debugger.Break()

    End Sub

#End Region

End Class
