' Hosts the main window that logs on to an ACT! database through the ACT framework, shows a
' navigator of built-in and custom-table views, and sends menu and navigator choices to
' SetViewMode. The constructor creates the framework object and the preference stores, and saves
' the navigator's designer layout as a factory layout. The Shown event then runs
' LoginToACTDatabase, which tries an automatic logon with stored credentials and falls back to the
' login dialog, then ends in ShowUI or CloseUI. ShowUI hides the welcome panel and applies the
' startup view. CloseUI saves preferences for each view control that is set, drops it, and brings
' the welcome panel back. RefreshView and the menu handler both use CurrentViewMode to pick which
' view control to act on.
Imports Act.Framework

Imports DevExpress.XtraReports.UI

Imports Janus.Windows.GridEX
Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.Dock
Imports Gallanex.Common.GridEx.PanelFunctions

Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.Computer
Imports Gallanex.Common.GridEx

Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Views
Imports System.Data.SqlClient

Partial Public Class frmSidekick
    Inherits System.Windows.Forms.Form

    Enum Mode
        Unregistered = 0
        DemoMode = 1
        Registered = 2
    End Enum

    ''' <summary>
    ''' The values are set explicitly and do not follow declaration order, so any code that stores
    ''' or compares them as numbers depends on these exact values, not on their position.
    ''' </summary>
    Enum ViewMode
        Home = 0
        Calendar = 2
        Tasks = 1
        Contacts = 5
        Groups = 6
        Companies = 7
        Notes = 8
        Histories = 9
        Opportunities = 4
        CustomTable = 3
        Reports = 10
    End Enum

#Region " VARIABLES "
    Public HostApplication As ActApplication = Nothing

    ''' <summary>
    ''' Read only by UpdateNavigationBar here, which expects a "CustomViews" table whose rows have a
    ''' "Name" column; while the set has no tables, no custom-table panels are added.
    ''' </summary>
    Private oDSSubEntities As New DataSet
    Private ExpandedPanelGUIDs As ArrayList
    ''' <summary>
    ''' Starts as Contacts until another view is chosen.
    ''' </summary>
    Private _ViewMode As ViewMode = ViewMode.Contacts
    Private _EntityName As String = String.Empty

    Property ProductMode() As Mode
#End Region

#Region " ACCESSORS "

    ' Left out: repeats of CurrentViewMode and CurrentEntityName, which frmSidekick4.Designer.vb
    ' holds with the saving of the startup view that SetViewModeStartup reads.
    'Private Property CurrentViewMode() As ViewMode
    '    Get
    '        Return _ViewMode
    '    End Get
    '    Set(ByVal value As ViewMode)
    '        _ViewMode = value
    '    End Set
    'End Property

    'Private Property CurrentEntityName() As String
    '    Get
    '        Return _EntityName
    '    End Get
    '    Set(ByVal Value As String)
    '        _EntityName = Value
    '    End Set
    'End Property

#End Region

#Region " EVENTS "

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.HostFramework = New ActFramework
        Me.Text = "SideKick 2011 for ACT!"
        oProgress = New frmProgressBar
        oProgress.ProgressBar1.Style = ProgressBarStyle.Marquee
        oProgress.Text = "Logging on to ACT!..."
        Me.oProgress.ProgressBar1.MarqueeAnimationSpeed = 20

        ' Wired by hand rather than with Handles, after InitializeComponent has created the
        ' navigator; the same handler turns panel clicks into SetViewMode calls.
        AddHandler uipNavigator.SelectedPanelChanged, AddressOf uipNavigator_SelectedPanelChanged
        Try
            ' Any exception here is only logged, so construction goes on to the preference setup
            ' below.
            ProductMode = Mode.DemoMode
            If ProductMode = Mode.Unregistered Then ProductMode = Mode.DemoMode
        Catch Err As Exception
            LogError.Write(Err, "frmApplication:WebService")
        End Try
        'create the personal preferences
        Try
            ' Both preference stores live in folders under the user's Documents folder;
            ' PreferencesStandAlone supplies the last database, auto-logon flag, stored
            ' credentials and layout file name used throughout this form.
            PreferencesStandAlone = New Preferences_StandAlone(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.UI.StandAlone\")
            PreferencesDIT = New Preferences_Impact(Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\Gallanex Impact V4\" & "\Gallanex.UI.Toolkit\", Nothing)
            ' Saves the navigator exactly as the designer built it, so UpdateNavigationBar can
            ' reload this factory layout before it adds custom-table panels again.
            PanelSaveLayouts(PreferencesStandAlone.xmlFileNameBaseLayoutNavBarFactory, UiPanelManager1)
        Catch Err As Exception
            LogError.Write(Err, "frmApplication:PreferencesDataSet:New:Preferences")
        End Try

        If HostFramework Is Nothing Then HostFramework = New ActFramework


    End Sub

    ''' <summary>
    ''' Logon runs once the form is visible, so the login dialog opened inside LoginToACTDatabase
    ''' can use this window as its owner.
    ''' </summary>
    Private Sub Sidekick_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            LoginToACTDatabase(PreferencesStandAlone.GetValue("LastPadFile"))

        Catch Err As Exception
            LogError.Write(Err, "Sidekick_Shown")
        End Try
    End Sub

#End Region

#Region " UI METHODS "

    ''' <summary>
    ''' Rebuilds the custom-table panels in the navigator. Old ones are hidden, the factory layout
    ''' is reloaded, and one panel is added for each row of the CustomViews table. For a row named
    ''' "Projects", the icon key is "Gallanex.UI.Toolkit.Projects.jpg" and the image file is
    ''' PreferenceFolderShared + "Projects.jpg".
    ''' </summary>
    Private Sub UpdateNavigationBar()

        'load the custom tables
        Dim oInnerContainer As UIPanelInnerContainer = Nothing
        Dim oPanel As UIPanel = Nothing
        Dim oCustomTable As String = String.Empty
        Dim oBitmap As System.Drawing.Bitmap = Nothing
        Dim oIcon As Icon = Nothing

        ' Panels from an earlier call are hidden, not removed, and recognised only by the name
        ' prefix this method gives its own panels.
        For Each oExistingPanel As UIPanel In uipNavigator.Panels
            If oExistingPanel.Name.StartsWith("uiPanelCustomTable") Then
                oExistingPanel.Visible = False
            End If
        Next

        PanelLoadLayouts(PreferencesStandAlone.xmlFileNameBaseLayoutNavBarFactory, UiPanelManager1)

        Dim DisplayName As String = String.Empty
        Dim oFile As String
        oBitmap = Gallanex.Common.Utilities.Images.GetEmbeddedBitmapTransparent("NavBarCustomTable.bmp")
        oIcon = Gallanex.Common.Utilities.Images.ConvertBitmaptoIcon(oBitmap)

        ' With no tables loaded, the method stops after the layout reload, and the navigator is
        ' left with its built-in panels only.
        If oDSSubEntities.Tables.Count = 0 Then Exit Sub

        For Each oDataRow As DataRow In oDSSubEntities.Tables("CustomViews").Rows()
            oInnerContainer = New UIPanelInnerContainer()
            oPanel = New UIPanel()
            oPanel.Id = System.Guid.NewGuid
            DisplayName = Gallanex.Common.Utilities.Strings.ProperCase(CType(oDataRow.Item("Name"), String))
            oCustomTable = "Gallanex.UI.Toolkit." + oDataRow.Item("Name") + ".jpg"
            oFile = PreferencesDIT.PreferenceFolderShared + oDataRow.Item("Name") + ".jpg"
            ' A custom image exists only when a JPEG named after the table sits in the shared
            ' preference folder; otherwise the stock list icons are used below.
            If System.IO.File.Exists(oFile) Then
                oBitmap = New Bitmap(oFile)
                oIcon = Gallanex.Common.Utilities.Images.ConvertBitmaptoIcon(oBitmap)
            End If
            If System.IO.File.Exists(oFile) Then
                ' The bitmap goes into both image lists under the same key, so ImageKey and
                ' LargeImageKey can both point to it.
                Me.imlBigIcons.Images.Add(oCustomTable, oBitmap)
                Me.imlSmallIcons.Images.Add(oCustomTable, oBitmap)
                oPanel.ImageKey = oCustomTable

                oPanel.LargeImageKey = oCustomTable
            Else
                oPanel.ImageKey = "List16.bmp"
                oPanel.LargeImageKey = "List.bmp"
            End If

            ' Every custom-table panel shares the contact list's inner container rather than
            ' getting its own content area.
            oPanel.InnerContainer = Me.uiPanelContactListContainer
            oPanel.Location = New System.Drawing.Point(0, 0)
            oPanel.Name = "uiPanelCustomTable" + DisplayName
            oPanel.Size = New System.Drawing.Size(151, 272)
            oPanel.TabIndex = 0
            oPanel.TabStateStyles.FormatStyle.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            oPanel.TabStateStyles.FormatStyle.FontBold = Janus.Windows.UI.TriState.True
            oPanel.Text = DisplayName
            ' The Tag holds the display name, which uipNavigator_SelectedPanelChanged passes to
            ' SetViewMode as the entity name for any panel it does not recognise.
            oPanel.Tag = DisplayName
            ' A panel is built for every row but added only when its uppercased display name does
            ' not contain ACTData.GALLANEX_EXTENDED, so those tables never appear in the
            ' navigator.
            If Not DisplayName.ToUpper.Contains(ACTData.GALLANEX_EXTENDED) Then Me.uipNavigator.Panels.Add((oPanel))
        Next

    End Sub

#End Region

#Region " METHODS "

    ''' <summary>
    ''' Opens the given database file, or reports that it is already open. Only the already-open
    ''' case returns True; every other path ends without a Return, so callers get False. Failures
    ''' anywhere are logged and swallowed.
    ''' </summary>
    Private Function LoginToACTDatabase(ByVal LastPadFile As String) As Boolean


        Try
            If HostFramework Is Nothing Then HostFramework = New ActFramework
            If Me.HostFramework.IsLoggedOn Then
                ' Paths are compared as folder plus file name without extension and in upper case.
                ' So "C:\Data\Sales.pad" and "c:\data\SALES.PAD" both give "C:\DATA\SALES" and
                ' count as the same database.
                Dim CurrentPAD As String = JustPath(Me.HostFramework.ActDatabase.DatabasePath) & "\" & JustFileNameNoExt(Me.HostFramework.ActDatabase.DatabasePath)
                Dim NewPadFile As String = JustPath(LastPadFile) & "\" & JustFileNameNoExt(LastPadFile)
                If CurrentPAD.ToUpper = NewPadFile.ToUpper Then
                    MessageBox.Show(JustFileNameNoExt(LastPadFile) & " is already open.", "Gallanex.UI.StandAlone", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return True
                End If
            End If
            ' A missing file becomes an empty string, so the automatic logon and the login dialog
            ' below get no path rather than a bad one.
            If Not System.IO.File.Exists(LastPadFile) Then LastPadFile = String.Empty
            ' The current session is closed before any new logon is attempted.
            If Me.HostFramework.IsLoggedOn Then
                Me.HostFramework.LogOff()
            End If


            ' The flag must be exactly the uppercase text "TRUE"; any other value skips straight
            ' to the login dialog.
            If PreferencesStandAlone.GetValue("AutoLogon") = "TRUE" Then
                pnlWelcome.Enabled = False
                pnlDatabaseList.Enabled = False
                ' Lets the disabled panels repaint before the blocking logon work starts.
                Application.DoEvents()
                Dim sUserName As String = PreferencesStandAlone.GetValue("Lastusr")
                Dim sPassword As String = PreferencesStandAlone.GetValue("Lastpw")
                ' Stored credentials are kept in encrypted form and decrypted only when present;
                ' an empty value is passed on as empty.
                If sUserName <> String.Empty Then sUserName = Security.Decrypt(sUserName)
                If sPassword <> String.Empty Then sPassword = Security.Decrypt(sPassword)

                Try
                    Dim myCursor As Cursor = Cursor.Current
                    Cursor.Current = Cursors.WaitCursor

                    DataBaseListLoad(LastPadFile)
                    DataBaseListAdd(LastPadFile, False)
                    'highlight the last used database
                    For Each oNamedObject As ObjectNamed In lbDatabases.Items
                        ' Selects the entry whose Value equals the pad path, so the list shows
                        ' which database is being opened.
                        If oNamedObject.Value = LastPadFile Then
                            lbDatabases.SelectedItem = oNamedObject
                            Exit For
                        End If
                    Next
                    Application.DoEvents()


                    ' If the logon or the steps after it throw, the inner catch ignores the error.
                    ' The IsLoggedOn check below then falls back to the login dialog.
                    Me.HostFramework.LogOn(LastPadFile, sUserName, sPassword)
                    LoadPreferences()
                    ShowUI()
                    Cursor.Current = myCursor
                Catch Err As Exception

                End Try


            End If


            ' Reached when auto-logon is off or did not leave a session open.
            If Not Me.HostFramework.IsLoggedOn Then
                Dim loginForm As New frmLogin(HostFramework, PreferencesStandAlone, LastPadFile)

                If loginForm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ' After a successful dialog, the user name and password are stored encrypted,
                    ' and the pad file the dialog selected becomes the next startup database.
                    PreferencesStandAlone.SetValue("Lastusr", Security.Encrypt(loginForm.UserName))
                    PreferencesStandAlone.SetValue("Lastpw", Security.Encrypt(loginForm.Password))
                    PreferencesStandAlone.SetValue("LastPadFile", loginForm.getSelectedPadFile)
                    LoadPreferences()
                    ShowUI()
                Else
                    ' A cancelled dialog returns the window to its welcome state.
                    CloseUI()
                End If

            End If

        Catch Err As Exception
            LogError.Write(Err, "LoginToACTDatabase")
        End Try

    End Function

    ''' <summary>
    ''' ShowDialog blocks the calling thread until the progress form is closed; any exception is
    ''' ignored.
    ''' </summary>
    Private Sub ShowContinuousProgressBar()
        Try
            oProgress.ShowDialog()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ShowUI()
        Try
            If (Me.HostFramework Is Nothing) Then
                Me.Text = "SideKick 2011 for ACT!"
            Else
                ' The title shows the current database name whenever the framework object exists.
                Me.Text = "SideKick 2011 for ACT! - " & Me.HostFramework.CurrentDatabase
            End If
            uipNavigator.Enabled = True
            pnlWelcome.Visible = False
            pnlDatabaseList.Enabled = False

            pnlWelcome.SendToBack()


            ' Runs last so the startup view is applied after the welcome panel is out of the way.
            SetViewModeStartup()

        Catch Err As Exception
            LogError.Write(Err, "ShowUI")
        End Try
    End Sub

    ''' <summary>
    ''' Saves and releases the view controls and shows the welcome panel again. It does not log off;
    ''' the File Close handler calls LogOff itself after this.
    ''' </summary>
    Private Sub CloseUI()

        Try
            Me.Text = "SideKick 2011 for ACT!"
            uipNavigator.Enabled = False


            ' Each view saves its preferences before its reference is cleared. The null checks
            ' here and in RefreshView then skip it until it is assigned again.
            If Not usrViewGroups Is Nothing Then
                usrViewGroups.SavePreferences(True)
                usrViewGroups = Nothing
            End If
            If Not usrViewCompanies Is Nothing Then
                usrViewCompanies.SavePreferences(True)
                usrViewCompanies = Nothing
            End If
            If Not usrViewNotes Is Nothing Then
                usrViewNotes.SavePreferences(True)
                usrViewNotes = Nothing
            End If
            If Not usrViewHistories Is Nothing Then
                usrViewHistories.SavePreferences(True)
                usrViewHistories = Nothing
            End If
            If Not UsrViewTaskList Is Nothing Then
                UsrViewTaskList.SavePreferences(True)
                UsrViewTaskList = Nothing
            End If
            If Not UsrViewCalendar Is Nothing Then
                UsrViewCalendar.SavePreferences()
                UsrViewCalendar = Nothing
            End If

            If Not usrViewContactList Is Nothing Then
                usrViewContactList.SavePreferences(True)
                ' Besides its preferences, the contact list's data set is also written out as XML
                ' to XMLContactFile.
                usrViewContactList.GetDataSet.WriteXml(XMLContactFile)
                usrViewContactList = Nothing
            End If

            If Not UsrViewOpportunityList Is Nothing Then
                UsrViewOpportunityList.SavePreferences(True)
                UsrViewOpportunityList = Nothing
            End If
            If Not (usrCustomViewContainer Is Nothing) Then
                usrCustomViewContainer.SavePreferences()
                usrCustomViewContainer = Nothing
            End If

            pnlWelcome.Visible = True
            pnlWelcome.Enabled = True
            pnlDatabaseList.Enabled = True
            pnlWelcome.BringToFront()

        Catch Err As Exception
            LogError.Write(Err, "CloseUI")
        End Try
    End Sub

    Private Sub RefreshView()
        Try
            ' Tries a logon with the last database first; if there is still no session after that,
            ' nothing is refreshed.
            If Me.HostFramework.IsLoggedOn = False Then LoginToACTDatabase(PreferencesStandAlone.GetValue("LastPadFile"))
            If Me.HostFramework.IsLoggedOn = False Then Exit Sub
            ' Only the control for the current view is refreshed. Home and Reports have no case,
            ' so refreshing them does nothing, as does any view whose control is not set.
            Select Case CurrentViewMode
                Case ViewMode.Calendar
                    If Not UsrViewCalendar Is Nothing Then UsrViewCalendar.RefreshCalendar()
                Case ViewMode.Contacts
                    If Not usrViewContactList Is Nothing Then usrViewContactList.RefreshList(False)
                Case ViewMode.CustomTable
                    If Not (usrCustomViewContainer Is Nothing) Then usrCustomViewContainer.RefreshList()
                Case ViewMode.Histories
                    If Not usrViewHistories Is Nothing Then usrViewHistories.RefreshList(True)
                Case ViewMode.Companies
                    If Not usrViewCompanies Is Nothing Then usrViewCompanies.RefreshList(True)
                Case ViewMode.Groups
                    If Not usrViewGroups Is Nothing Then usrViewGroups.RefreshList(True)
                Case ViewMode.Notes
                    If Not usrViewNotes Is Nothing Then usrViewNotes.RefreshList(True)
                Case ViewMode.Opportunities
                    If Not UsrViewOpportunityList Is Nothing Then UsrViewOpportunityList.RefreshOpportunityListPlus()
                Case ViewMode.Tasks
                    If Not UsrViewTaskList Is Nothing Then UsrViewTaskList.RefreshTaskList()
            End Select
        Catch Err As Exception
            LogError.Write(Err, "HideUI")
        End Try
    End Sub

#End Region

#Region "    MENU EVENTS "

    Private Sub UiCommandBar1_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCmdBarTopMenu.CommandClick
        Try
            ' Pumps pending messages first so the menu can close and repaint before the chosen
            ' command runs.
            Windows.Forms.Application.DoEvents()
            Select Case e.Command.Key
                Case mnuFileOpen.Key
                    ' The file dialog starts in an ACT folder under the user's Documents folder,
                    ' and the database chosen goes through the same logon path used at startup.
                    Dim strPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\ACT\"
                    Me.OpenFileDialog1.Filter = "ACT! Database *.PAD)|*.pad"
                    Me.OpenFileDialog1.InitialDirectory = strPath
                    Me.OpenFileDialog1.Title = "SideKick 2011 for ACT!"
                    Me.OpenFileDialog1.FileName = ""
                    If Me.OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        LoginToACTDatabase(Me.OpenFileDialog1.FileName)
                    End If

                Case mnuFileClose.Key
                    ' Preferences are saved and the views closed while the session is still open;
                    ' LogOff comes last.
                    SavePreferences()
                    CloseUI()
                    Me.HostFramework.LogOff()
                Case mnuFileExit2.Key
                    ' Unlike File Close, exit does not call LogOff here before closing the form.
                    SavePreferences()
                    CloseUI()
                    Me.Close()


                Case mnuFileNew2.Key
                    Select Case CurrentViewMode
                        Case ViewMode.Calendar
                        Case ViewMode.CustomTable
                        Case ViewMode.Tasks
                    End Select
                Case mnuFileExport.Key
                Case mnuFileImport.Key
                    OpenImport()
                Case mnuRefresh.Key
                    RefreshView()

                Case mnuViewHome.Key
                    SetViewMode(ViewMode.Home, "")

                Case mnuViewReports.Key
                    SetViewMode(ViewMode.Reports, "")

                Case mnuViewCalendar.Key
                    SetViewMode(ViewMode.Calendar, "")
                Case mnuViewTasks.Key
                    SetViewMode(ViewMode.Tasks, "")

                ' The calendar submenu items all pick the Calendar view and pass the chosen layout
                ' name as the second argument.
                Case mnuViewCalendarDaily.Key
                    SetViewMode(ViewMode.Calendar, "Daily")

                Case mnuViewCalendarWeekly.Key
                    SetViewMode(ViewMode.Calendar, "Weekly")
                Case mnuViewCalendarWorkWeek.Key
                    SetViewMode(ViewMode.Calendar, "WorkWeek")
                Case mnuViewCalendarMonthly.Key
                    SetViewMode(ViewMode.Calendar, "Monthly")
                Case mnuViewCalendarToday.Key
                    SetViewMode(ViewMode.Calendar, "Today")
                Case mnuViewCalendarTimeLine.Key
                    SetViewMode(ViewMode.Calendar, "TimeLine")
                Case mnuViewContacts.Key
                    SetViewMode(ViewMode.Contacts, "")

                Case mnuViewCompanies.Key
                    SetViewMode(ViewMode.Companies, "")

                Case mnuViewGroups.Key
                    SetViewMode(ViewMode.Groups, "")

                Case mnuViewOpportunities.Key
                    SetViewMode(ViewMode.Opportunities, "")

                Case mnuViewNotes.Key
                    SetViewMode(ViewMode.Notes, "")

                Case mnuViewHistories.Key
                    SetViewMode(ViewMode.Histories, "")


                Case mnuEditCopy.Key

                Case mnuEditFind.Key
                    Dim findForm As frmFind

                    ' The find form gets the custom view container's grid for the current entity
                    ' and the large icon of the selected navigator panel.
                    findForm = New frmFind(Nothing, HostFramework, Me.usrCustomViewContainer.GetGridExControl(Me.CurrentEntityName), PreferencesStandAlone, Me.CurrentViewMode, Me.CurrentEntityName, imlBigIcons.Images(uipNavigator.SelectedPanel.ImageKey))
                    If findForm.ShowDialog = Windows.Forms.DialogResult.OK Then

                    End If

                Case mnuHelpAbout.Key
                    OpenAbout()

            End Select

        Catch Err As Exception
            LogError.Write(Err, "UiCommandBar1_CommandClick")
        End Try

    End Sub

    ''' <summary>
    ''' Maps the selected navigator panel to a view by comparing its name with each built-in panel.
    ''' Any other panel is treated as a custom table whose entity name is taken from its Tag.
    ''' </summary>
    Private Sub uipNavigator_SelectedPanelChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Dock.PanelActionEventArgs)
        Try
            Dim myCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
            Select Case e.Panel.Name
                Case uiPanelHome.Name
                    SetViewMode(ViewMode.Home, "")
                Case uiPanelReports.Name
                    SetViewMode(ViewMode.Reports, "")
                Case uiPanelCompanies.Name
                    SetViewMode(ViewMode.Companies, "")
                Case uiPanelGroups.Name
                    SetViewMode(ViewMode.Groups, "")
                Case uiPanelNotes.Name
                    SetViewMode(ViewMode.Notes, "")
                Case uiPanelHistories.Name
                    SetViewMode(ViewMode.Histories, "")
                Case uiPanelContacts.Name
                    SetViewMode(ViewMode.Contacts, "")
                Case uiPanelTasks.Name
                    SetViewMode(ViewMode.Tasks, "")
                Case uiPanelOpportunities.Name
                    SetViewMode(ViewMode.Opportunities, "")
                Case uiPanelCalendar.Name
                    SetViewMode(ViewMode.Calendar, "")
                Case Else
                    SetViewMode(ViewMode.CustomTable, CStr(e.Panel.Tag))
            End Select

            ' The saved cursor is restored only when SetViewMode returns normally.
            Cursor.Current = myCursor
        Catch Err As Exception
            LogError.Write(Err, "uipNavigator_SelectedPanelChanged")
        End Try
    End Sub

#End Region

End Class
