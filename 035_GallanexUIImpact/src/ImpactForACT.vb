' Acts as an ACT! UI plugin: each time a user logs on or switches databases, ACTAPP_AfterLogon
' decides whether the plugin stays active, then prepares layouts, custom views and the navigation
' bar. First it checks an admin XML list of enabled databases, then it checks a per-user XML file
' for the user's application mode. If either check turns the plugin off, it calls
' ACTAPP_BeforeLogoff and returns early. The methods share HostApplication, HostFramework,
' Preferences and NavBarGallanex, and Preferences values such as NavBar.Enhanced and
' DetailsTabs.Enhanced decide which controls are shown. ImpactNavBarUpdate switches between ACT's
' own nav bar children and the custom usrNavGallanex control, and ImpactTabsEnhancedUpdate
' attaches icons to the detail-view tabs.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Toolkit
Imports System.ComponentModel
Imports Act.UI.Core
Imports Act.UI
Imports Act.Framework.MutableEntities
Imports Act.Framework
Imports Act.Framework.Interfaces
Imports Janus.Windows.ExplorerBar
Imports Janus.Windows.UI.Dock
Imports Infragistics.Win.UltraWinExplorerBar

Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin

#Region " IPlugin Members "

    ''' <summary>
    ''' A constant, so every PluginMode test in ImpactNavBarUpdate, both the ViewNavigation check
    ''' and the HistoryTab/NotesTab Select Case, is decided by this one value.
    ''' </summary>
    Const PluginMode As GallanexEnumorators.PluginMode = GallanexEnumorators.PluginMode.Calendar
    ''' <summary>
    ''' ImpactNavBarUpdate reads this: Lite or Standard enables the nav-bar swap, and any other
    ''' value only sends the custom nav bar to the back.
    ''' </summary>
    Dim ProductMode As GallanexEnumorators.ProductMode
    ''' <summary>
    ''' Set in ACTAPP_AfterLogon. It becomes ApplicationOFF when the database is not listed or the
    ''' user's row says so, and DefaultView for administrators. Otherwise it takes the matching user
    ''' row's AppMode, and it keeps its previous value when no row or file matches.
    ''' </summary>
    Public ApplicationMode As GallanexEnumorators.ApplicationMode
    Friend HostApplication As ActApplication
    Friend HostFramework As ActFramework
    Friend AvailViewsDataTable As ModuleOptions.AvailViewsDataTable
    ''' <summary>
    ''' Nothing until ImpactNavBarUpdate first creates it with NavBar.Enhanced on; it then lives
    ''' inside ACT's "NavBar" control and is only brought to front or sent to back afterwards.
    ''' </summary>
    Friend NavBarGallanex As usrNavGallanex
    Friend Preferences As Preferences_Impact
    Dim ContactUIManager As ContactUIManager
    Private tmrRefreshToolBar As System.Windows.Forms.Timer
    Private tmrRefreshMemory As System.Windows.Forms.Timer

    Private URN_AMM_ToolBar As String

    ''' <summary>
    ''' Declared WithEvents, but its Paint handler is attached manually at the end of
    ''' ACTAPP_AfterLogon and removed again on the first paint.
    ''' </summary>
    Friend WithEvents UltraExplorerBar As UltraExplorerBar

    ''' <summary>
    ''' Steps run in a fixed order: the database gate, the diagnostics prompt, the memory, backup
    ''' and layout block, the per-user mode, and finally the layout and view setup. Each step has
    ''' its own Try so one failure is logged without stopping later steps, except the two early Exit
    ''' Sub paths.
    ''' </summary>
    Friend Sub ACTAPP_AfterLogon(ByVal Sender As Object, ByVal e As EventArgs)
        'Runs after a user is logged in and anytime the user changes their current database

        'Must be checked to verify whether Impact should be installed for the selected database
        'Local Database are not configured via this method.
        'bypass code to bypass Impact for selected databases.
        Try
            CommonPlugin.ACTAPP = HostApplication   'don't remove - other Modules must have a Global method to access ACTAPP
            CommonPlugin.ACTFM = HostFramework       'don't remove - other Modules must have a Global method to access ACTFM

            ' The path is built from the host application's startup folder, not the database
            ' folder, so the list applies to every database opened from this installation.
            Dim sImpactFilePath As String = System.Windows.Forms.Application.StartupPath & "\Plugins\Gallanex Computing\"
            Dim sImpactFile As String = sImpactFilePath & "ImpactV4Databases.Admin.XML"
            ' When the list file is absent no database is filtered out, and the plugin stays
            ' enabled everywhere.
            If IO.File.Exists(sImpactFile) Then
                ' The loop below reads each row's DatabaseName, so that column is declared on the
                ' table before the XML is loaded.
                Dim dt As New DataTable("ImpactV4Databases")
                dt.Columns.Add(New DataColumn("DatabaseName"))
                dt.ReadXml(sImpactFile)
                Dim bEnableImpact As Boolean = False
                For Each datarow As DataRow In dt.Rows
                    ' Both sides are upper-cased, so the match ignores case: a listed "Sales"
                    ' matches a current database named "SALES"; the first match ends the search.
                    If datarow("DatabaseName").ToString.ToUpper = HostFramework.CurrentDatabase.ToUpper Then
                        bEnableImpact = True
                        Exit For
                    End If
                Next
                dt = Nothing
                ' Disabling persists NavBar.Enhanced as FALSE before ImpactNavBarUpdate runs, so
                ' the update restores ACT's nav bar. It then runs the logoff cleanup and returns,
                ' skipping every later step.
                If bEnableImpact = False Then
                    ApplicationMode = GallanexEnumorators.ApplicationMode.ApplicationOFF
                    Preferences.SetValue("NavBar.Enhanced", "FALSE")
                    ImpactNavBarUpdate()
                    Call ACTAPP_BeforeLogoff(HostApplication, Nothing)
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            ' A failure anywhere in the gate is only logged, and logon continues as if the
            ' database were enabled.
            LogError.Write(ex, "DatabaseBypass:ACTAPP_AfterLogon")
        End Try

#Region "Diagnostics"
        Try
            ' Diagnostics count as on while the LogError display-errors file exists. A debug
            ' marker file on drive C suppresses the prompt, and answering Yes deletes the file to
            ' turn diagnostics off.
            If IO.File.Exists(LogError.DisplayErrorsFileName) = True Then
                If IO.File.Exists("C:\GallanexDebug.txt") Then Exit Try
                If MessageBox.Show("Impact diagnostics is currently ON. This may cause a slower performance." _
                                   & vbCr & vbCr & "Do you want to turn OFF diagnostics?", "Impact Suite", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    IO.File.Delete(LogError.DisplayErrorsFileName)
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "Diagnostics:Startup")
        End Try
#End Region

#Region "Memory Management"
        ' The memory toolbar, the settings backup and the global layout steps below run only when
        ' this constant is True.
        Const bRefreshMemoryButton = False
        If bRefreshMemoryButton = True Then
            Try
                AddHandler tmrRefreshToolBar.Tick, AddressOf tmrRefreshToolBar_Tick
                AddHandler tmrRefreshMemory.Tick, AddressOf tmrRefreshMemory_Tick
                UltraExplorerBar = Nothing
                tmrRefreshMemory.Enabled = True
                ' The interval is set after Enabled, so the timer is already running when its
                ' period is assigned.
                tmrRefreshMemory.Interval = CInt(5000)

                Dim bmp As System.Drawing.Image = Nothing
                ' The same toolbar item is added either way; the ToolbarClickEvent preference
                ' "ABOUT" only changes its handler from ResetMemory_click to OpenAbout.
                If Preferences.GetValue("ToolbarClickEvent") = "ABOUT" Then
                    ACTAPPFunctions.AddToolBarItem(URN_AMM_ToolBar, "URN", "Memory", New Act.UI.CommandHandler(AddressOf Me.OpenAbout), bmp, bmp, 0, False, HostApplication)
                Else
                    ACTAPPFunctions.AddToolBarItem(URN_AMM_ToolBar, "URN", "Memory", New Act.UI.CommandHandler(AddressOf Me.ResetMemory_click), bmp, bmp, 0, False, HostApplication)
                End If
            Catch ex As Exception
                LogError.Write(ex, "ACTAPP_AfterLogon:MemoryManagement")
            End Try

#Region "Backup Impact Settings"

            ' A database without the Gallanex\Impact folder gets its settings restored from the
            ' v5 backup, or from v4 only when v5 is absent. Where the folder exists, users who
            ' cannot modify the database back the settings up instead.
            Try
                'Has Impact been installed in the current database, if not restore settings from the zip file
                If IO.Directory.Exists(HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Impact") = False Then
                    ' Backups live under the workgroup's Backup folder, and the v5 zip is
                    ' preferred over the v4 zip.
                    Dim sFileNameV5 As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Backup\Gallanex.UI.Impact.v5.zip"
                    If IO.File.Exists(sFileNameV5) Then
                        Backup.RestoreImpactSettings(HostFramework, sFileNameV5)
                    Else
                        Dim sFileNameV4 As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Backup\Gallanex.UI.Impact.v4.zip"
                        If IO.File.Exists(sFileNameV4) Then
                            Backup.RestoreImpactSettings(HostFramework, sFileNameV4)
                        End If
                    End If
                ElseIf ACTData.CanUserModifyDatabase(HostFramework) = False Then
                    Backup.BackupImpactSettings(HostFramework)
                End If
            Catch ex As Exception
                LogError.Write(ex, "BackupImpactSettings")
            End Try
#End Region

#Region "Load Global Layout"

            Try
                ' Only subscriber databases pull the shared layout zip from the workgroup Layouts
                ' folder.
                If HostFramework.ActDatabase.IsSubscriber = True Then

                    Dim sFileNameV5 As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Layouts\Gallanex.UI.Impact.v5.zip"
                    If IO.File.Exists(sFileNameV5) = True Then
                        ' The zip is extracted only when its last-write time differs from the
                        ' stored lastremoteZipDate. The time is saved after extraction, so a zip
                        ' written at 10:00 is unpacked once, and again only after it is rewritten.
                        If Preferences.GetValue("lastremoteZipDate") <> New IO.FileInfo(sFileNameV5).LastWriteTime.ToString Then
                            Zip.ZipUtil.UnZipFiles(sFileNameV5, HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\", "", False, False, True)
                            Preferences.SetValue("lastremoteZipDate", New IO.FileInfo(sFileNameV5).LastWriteTime.ToString)
                        End If
                    End If
                End If

            Catch ex As Exception
                LogError.Write(ex, "AfterLogon:IsSubscriber: " & HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Layouts\Gallanex.UI.Impact.v5.zip")
            End Try
#End Region
        End If
#End Region

#Region "Set App Mode"
        Try
            ' Administrators skip the per-user file and always get DefaultView; only
            ' non-administrators are looked up.
            If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord.ID).Role Is HostFramework.Roles.Role_Administrator = False Then
                Dim AvailUsersFolder As String = HostFramework.SupplementalFileManager.Workgroup.Path & "\Gallanex\Impact\Users\"
                ' The per-user mode file sits in the workgroup's supplemental Users folder; when
                ' it is missing, ApplicationMode is left as it was.
                Dim FileName As Object = AvailUsersFolder & "Users.Admin.XML"
                If IO.File.Exists(FileName) Then

                    Dim dt As New DataTable("AvailUsers")
                    dt.ReadXml(FileName)
                    For Each datarow As DataRow In dt.Rows
                        ' Rows are matched on the current user's contact ID as a string; only the
                        ' first matching row is used because of the Exit For below.
                        If datarow("UserID") = HostFramework.Contacts.GetMyRecord.ID.ToString Then
                            Select Case datarow("AppMode")
                                ' Turning the plugin off for this user repeats the database-gate
                                ' shutdown. It also makes ACT's own nav bar children visible again
                                ' and pushes any custom nav bar behind them.
                                Case GallanexEnumorators.ApplicationMode.ApplicationOFF
                                    ApplicationMode = GallanexEnumorators.ApplicationMode.ApplicationOFF

                                    Preferences.SetValue("NavBar.Enhanced", "FALSE")
                                    ImpactNavBarUpdate()

                                    If NavBarGallanex IsNot Nothing Then
                                        For Each ctrl As Control In ACTAPPFunctions.FindControl("NavBar", HostApplication).Controls
                                            ctrl.Visible = True 'show ACT! Navbar if Gallanex Navbar is not available
                                        Next
                                        If NavBarGallanex IsNot Nothing Then NavBarGallanex.SendToBack()
                                    End If

                                    Call ACTAPP_BeforeLogoff(HostApplication, Nothing)
                                    Exit Sub

                                ' ToolkitOnly and DefaultView only record the mode; an AppMode
                                ' value matching no case leaves ApplicationMode unchanged.
                                Case GallanexEnumorators.ApplicationMode.ToolkitOnly
                                    ApplicationMode = GallanexEnumorators.ApplicationMode.ToolkitOnly
                                Case GallanexEnumorators.ApplicationMode.DefaultView
                                    ApplicationMode = GallanexEnumorators.ApplicationMode.DefaultView
                            End Select

                            Exit For
                        End If

                    Next
                    dt = Nothing
                End If
            Else
                ApplicationMode = GallanexEnumorators.ApplicationMode.DefaultView ' assigning administrators access to display all views
            End If
        Catch ex As Exception
            LogError.Write(ex, "AfterLogon:isNot Role_Administrator: " & HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Layouts\Gallanex.UI.Impact.v5.zip")
        End Try
#End Region

        Try

            ' Reached only when neither gate returned early. Layouts and custom views are set up
            ' before ContactUIManager is created, and the Paint hook is added only when an
            ' explorer bar is present.
            AfterLogon()
            AddDefaultLayouts()
            CreateCustomViews()

            ContactUIManager = New ContactUIManager(HostApplication, HostFramework, Preferences)
            If UltraExplorerBar IsNot Nothing Then
                AddHandler UltraExplorerBar.Paint, AddressOf UltraExplorerBar_Paint
            End If

        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_AfterLogon")
        End Try
    End Sub

    ''' <summary>
    ''' One-shot handler: it unhooks itself first so later repaints do not redo the work, and
    ''' Suspend/ResumeLayout bracket the view update and menu renaming. RenameViewsSwitch "TRUE"
    ''' passes False to ChangeMenuText, and any other value passes True.
    ''' </summary>
    Private Sub UltraExplorerBar_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        RemoveHandler UltraExplorerBar.Paint, AddressOf UltraExplorerBar_Paint
        UltraExplorerBar.SuspendLayout()
        CustomViewsUpdateUI()
        If Preferences.GetValue("RenameViewsSwitch").ToString.ToUpper = "TRUE" Then
            ContactUIManager.ChangeMenuText(HostApplication, HostFramework, UltraExplorerBar, "ALL", False)
        Else
            ContactUIManager.ChangeMenuText(HostApplication, HostFramework, UltraExplorerBar, "ALL", True)
        End If
        UltraExplorerBar.ResumeLayout()
    End Sub

    Private Sub UltraExplorerBar_Invalidated(ByVal sender As Object, ByVal e As EventArgs)
        ' Unhooks itself before updating, so the custom-view refresh runs once per time the
        ' handler is attached.
        RemoveHandler UltraExplorerBar.Invalidated, AddressOf UltraExplorerBar_Invalidated
        CustomViewsUpdateUI()
    End Sub

    Private Sub bw_DoWork(ByVal sender As Object, ByVal e As ComponentModel.DoWorkEventArgs)
        Try

        Catch ex As Exception
            LogError.Write(ex, "bw_DoWork")
        End Try
    End Sub

    Private Sub bw_ProgressChanged(ByVal sender As Object, ByVal e As ComponentModel.ProgressChangedEventArgs)
        Try

        Catch ex As Exception
            LogError.Write(ex, "bw_ProgressChanged")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a fresh image list of built-in tab icons plus custom .jpg icons and puts it on the
    ''' detail view's "Tabs" control, keying each tab's image by the tab's Name. When
    ''' DetailsTabs.Enhanced is off, it removes only an image list that this method created.
    ''' </summary>
    Private Sub ImpactTabsEnhancedUpdate()

        Dim tbcTabControl As TabControl
        Dim image As IO.FileInfo
        Dim images As IO.FileInfo()
        Dim lstTabImageList As ImageList
        Try
            ' Without a current view there is no tab control to decorate, so nothing changes.
            If HostApplication.CurrentView Is Nothing Then Exit Sub
            tbcTabControl = CType(ACTAPPFunctions.FindControl("Tabs", Me.HostApplication.CurrentView), TabControl)
            If tbcTabControl IsNot Nothing Then
                If Preferences.GetValue("DetailsTabs.Enhanced") = "TRUE" Then
                    lstTabImageList = New ImageList
                    ' The tag marks the list as created here, which lets later calls dispose or
                    ' detach it without touching an image list set by anything else.
                    lstTabImageList.Tag = "ImpactImageList"
                    lstTabImageList.Images.Add("activitiesTab", Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("tab_activity.png"))

                    lstTabImageList.Images.Add("opportunityTab", Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("tab_Opportunity.png"))

                    lstTabImageList.Images.Add("contactsTab", Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("tab_Contact.png"))
                    lstTabImageList.Images.Add("groupsTab", Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("tab_Group.png"))

                    lstTabImageList.Images.Add("historyTab", Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("tab_History.png"))

                    lstTabImageList.Images.Add("notesTab", Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("tab_Note.png"))

                    lstTabImageList.Images.Add("libraryTab", Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("tab_library.png"))

                    lstTabImageList.Images.Add("productsTab", Gallanex.Common.Utilities.Images.GetEmbeddedBitmap("tab_Products.png"))

                    'add new images
                    Dim sFileNamePath As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\"
                    Dim srcFiles As New IO.DirectoryInfo(sFileNamePath)
                    ' Each .jpg in the Toolkit folder is keyed by its name without the
                    ' extension plus a suffix. For example, Billing.jpg becomes
                    ' "Billing_GallanexCustomTab", and it shows only on a tab whose Name is
                    ' exactly that key. If the folder is missing, GetFiles throws, the error
                    ' is logged, and the tab control keeps its previous image list.
                    images = srcFiles.GetFiles("*.jpg")
                    For Each image In images

                        ' Stream and source image are both disposed by Using. The image is copied
                        ' into a new Bitmap so the list entry does not depend on the closed
                        ' stream, and the .jpg file is not left open.
                        Using Stream = New IO.FileStream(image.FullName, IO.FileMode.Open), StreamImage = Drawing.Image.FromStream(Stream)
                            lstTabImageList.Images.Add(image.Name.Replace(".jpg", "") & "_GallanexCustomTab", New Drawing.Bitmap(StreamImage))
                        End Using
                    Next

                    ' The previous list is disposed only after the new one is attached, only if it
                    ' is a different object, and only if it carries this method's tag.
                    Dim oldTabImageList As ImageList = tbcTabControl.ImageList
                    tbcTabControl.ImageList = lstTabImageList
                    If oldTabImageList IsNot Nothing AndAlso oldTabImageList IsNot lstTabImageList AndAlso "ImpactImageList".Equals(oldTabImageList.Tag) Then oldTabImageList.Dispose()
                    For Each tab As TabPage In tbcTabControl.TabPages
                        ' A tab shows an icon only when its Name equals a key: a tab named
                        ' "notesTab" gets tab_Note.png, while a tab with no matching key shows
                        ' none.
                        tab.ImageKey = tab.Name
                    Next
                ElseIf tbcTabControl.ImageList IsNot Nothing Then
                    ' With the preference off, only a list tagged by this method is detached, so
                    ' an image list from another source stays in place.
                    If tbcTabControl.ImageList.Tag = "ImpactImageList" Then
                        tbcTabControl.ImageList = Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "ImpactTabsEnhancedUpdate")
        End Try
    End Sub

    ''' <summary>
    ''' Decides which navigation bar is visible: ACT's own nav bar children or the custom
    ''' usrNavGallanex control. It also adds or removes the History and Notes groups according to
    ''' PluginMode.
    ''' </summary>
    Private Sub ImpactNavBarUpdate()
        Try
            If ProductMode = GallanexEnumorators.ProductMode.Lite Or ProductMode = GallanexEnumorators.ProductMode.Standard Then
                If PluginMode = GallanexEnumorators.PluginMode.ViewNavigation Then
                    If UltraExplorerBar IsNot Nothing Then
                        ' Any NavBar.Enhanced value other than "TRUE" restores ACT's nav bar
                        ' controls, refreshes them, and pushes the custom bar behind them.
                        If Preferences.GetValue("NavBar.Enhanced") <> "TRUE" Then
                            For Each ctrl As Control In ACTAPPFunctions.FindControl("NavBar", HostApplication).Controls
                                ctrl.Visible = True 'show ACT! Navbar if Gallanex Navbar is not available
                            Next
                            Call UpdateACTNavBar()

                            If NavBarGallanex IsNot Nothing Then NavBarGallanex.SendToBack()
                        Else

                            ' On the first enabled call, ACT's nav bar children are hidden, its
                            ' background is cleared to white, and the custom bar is created inside
                            ' it. Later calls only bring the existing bar to the front.
                            If NavBarGallanex Is Nothing Then
                                For Each ctrl As Control In ACTAPPFunctions.FindControl("NavBar", HostApplication).Controls
                                    ctrl.Visible = False 'hide ACT! Navbar controls while the Gallanex Navbar is shown
                                Next
                                ACTAPPFunctions.FindControl("NavBar", HostApplication).BackgroundImage = Nothing
                                ACTAPPFunctions.FindControl("NavBar", HostApplication).BackColor = System.Drawing.Color.White
                                If NavBarGallanex Is Nothing Then
                                    NavBarGallanex = New usrNavGallanex(HostApplication, HostFramework, Preferences, Me)
                                    ACTAPPFunctions.FindControl("NavBar", HostApplication).Controls.Add(NavBarGallanex)
                                End If
                            End If
                            NavBarGallanex.BringToFront()
                        End If
                    End If
                End If
            Else

                ' For product modes other than Lite or Standard, nothing is created; an existing
                ' custom bar is only sent to the back.
                If NavBarGallanex IsNot Nothing Then NavBarGallanex.SendToBack()
            End If

            Select Case PluginMode
                Case GallanexEnumorators.PluginMode.HistoryTab
                    Try
                        ' Rows are found by the view's interface name; if Find returns Nothing,
                        ' reading ListView throws and the inner Catch logs it. The ListView flag
                        ' is passed as the last argument of ImpactNavBarCreateGroup.
                        Dim row As ModuleOptions.AvailViewsRow = CType(Me.AvailViewsDataTable.Rows.Find("Act.UI.IHistoryListView"), ModuleOptions.AvailViewsRow)
                        If row.ListView = True Then
                            ImpactNavBarCreateGroup("act-ui://com.act/application/menu/view/Histories", "Histories", 0, False, True)
                        Else
                            ImpactNavBarCreateGroup("act-ui://com.act/application/menu/view/Histories", "Histories", 0, False, False)
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "CustomViewsViewsAdd-1")
                    End Try
                Case GallanexEnumorators.PluginMode.NotesTab
                    Try
                        Dim row As ModuleOptions.AvailViewsRow = CType(Me.AvailViewsDataTable.Rows.Find("Act.UI.INotesListView"), ModuleOptions.AvailViewsRow)
                        ' Unlike Histories, a Notes row with ListView off removes the group
                        ' instead of creating it.
                        If row.ListView = True Then
                            ImpactNavBarCreateGroup("act-ui://com.act/application/menu/view/Notes", "Notes", 0, False, True)
                        Else
                            ImpactNavBarRemoveGroup("act-ui://com.act/application/menu/view/Notes")
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "CustomViewsViewsAdd0")
                    End Try
            End Select
        Catch ex As Exception 'view combobox is not available
            ' Any failure outside the two inner Try blocks, such as ACT's "NavBar" control not
            ' being found, is logged here with an empty context label.
            LogError.Write(ex, "")
        End Try
    End Sub

#End Region

    Public Sub ChangeSelectedTableIndex(ByVal CurrentViewNameToolkit As String)
        ' NavBarGallanex is created only by ImpactNavBarUpdate, so calling this before that has
        ' run throws a NullReferenceException.
        NavBarGallanex.ChangeSelectedTableIndex(CurrentViewNameToolkit)
    End Sub

End Class
