' Maintains this plug-in's part of the host window. It removes its tabs from the contact, company,
' group and opportunity detail views, and keeps "Toolkit … List" view-menu items and explorer-bar
' groups in step with the rows of AvailViewsDataTable. Clicks on those groups and menu items are
' routed to ShowViewCustom, ShowViewACT or the about form. UpdateACTNavBar drives
' ImpactNavBarCreateGroup and ImpactNavBarRemoveGroup. All of them share AvailViewsDataTable,
' UltraExplorerBar and HostApplication, and each method logs its own exceptions through LogError
' rather than letting them escape. It also stores the remembered startup tab and handles two timer
' ticks.
Imports Act.UI
Imports Act.Framework
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ModuleOptions
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Views
Imports Infragistics.Win.UltraWinExplorerBar

Partial Public Class ImpactforACT

    Implements IPlugin

    ''' <summary>
    ''' Because this is a constant, UpdateACTNavBar always takes the same Select branch for a given
    ''' build.
    ''' </summary>
    Private Const PluginMode As GallanexEnumorators.PluginMode = 100

    ''' <summary>
    ''' Removes this plug-in's "&lt;TabName&gt;_GallanexCustomTab" page from the contact, company,
    ''' group and opportunity detail views. An empty name exits before any view is touched. A view
    ''' that is not open is skipped.
    ''' </summary>
    Private Sub ImpactDetailsViewRemoveTab(ByVal TabName As String)
        Try
            If TabName = String.Empty Then Exit Sub

            ' The live control is looked up first, and the stored oContactView is used only when
            ' FindControl returns Nothing.
            Dim ContactDetailsView As Object = ACTAPPFunctions.FindControl("ContactDetailView", HostApplication)
            If ContactDetailsView Is Nothing Then ContactDetailsView = oContactView
            If Not ContactDetailsView Is Nothing Then
                Dim Tabs As System.Windows.Forms.TabControl = ACTAPPFunctions.FindControl("Tabs", ContactDetailsView)
                If Not Tabs Is Nothing Then
                    If Not Tabs.TabPages(TabName & "_GallanexCustomTab") Is Nothing Then
                        Dim A As System.Windows.Forms.TabPage = Tabs.TabPages(TabName & "_GallanexCustomTab")
                        ' The page is captured before RemoveByKey so that it can be disposed after
                        ' removal, because taking it out of the collection does not dispose it.
                        Tabs.TabPages.RemoveByKey(TabName & "_GallanexCustomTab")
                        A.Dispose()
                        Tabs.Invalidate()
                    End If


                    ' This step runs only in the contact view. If the page keyed by the plain
                    ' TabName holds exactly one usrTabControlGeneric, only that control is
                    ' disposed and the page itself stays in place.
                    If Not Tabs.TabPages(TabName) Is Nothing AndAlso Tabs.TabPages(TabName).Controls.Count = 1 AndAlso TypeOf Tabs.TabPages(TabName).Controls(0) Is usrTabControlGeneric Then
                        Tabs.TabPages(TabName).Controls(0).Dispose()
                        Tabs.Invalidate()
                    End If
                End If
            End If
            Dim CompanyDetailsView As Object = ACTAPPFunctions.FindControl("CompanyDetailView", HostApplication)
            If CompanyDetailsView Is Nothing Then CompanyDetailsView = oCompanyView
            If Not CompanyDetailsView Is Nothing Then
                Dim Tabs As System.Windows.Forms.TabControl = ACTAPPFunctions.FindControl("Tabs", CompanyDetailsView)
                If Not Tabs Is Nothing Then
                    If Not Tabs.TabPages(TabName & "_GallanexCustomTab") Is Nothing Then
                        Dim A As System.Windows.Forms.TabPage = Tabs.TabPages(TabName & "_GallanexCustomTab")
                        Tabs.TabPages.RemoveByKey(TabName & "_GallanexCustomTab")
                        A.Dispose()
                        Tabs.Invalidate()
                    End If
                End If
            End If
            Dim GroupDetailsView As Object = ACTAPPFunctions.FindControl("GroupDetailView", HostApplication)
            If GroupDetailsView Is Nothing Then GroupDetailsView = oGroupView
            If Not GroupDetailsView Is Nothing Then
                Dim Tabs As System.Windows.Forms.TabControl = ACTAPPFunctions.FindControl("Tabs", GroupDetailsView)
                If Not Tabs Is Nothing Then
                    If Not Tabs.TabPages(TabName & "_GallanexCustomTab") Is Nothing Then
                        Dim A As System.Windows.Forms.TabPage = Tabs.TabPages(TabName & "_GallanexCustomTab")
                        Tabs.TabPages.RemoveByKey(TabName & "_GallanexCustomTab")
                        A.Dispose()
                        Tabs.Invalidate()
                    End If
                End If
            End If
            Dim OppotunityDetailsView As Object = ACTAPPFunctions.FindControl("OpportunityDetailView", HostApplication)
            If OppotunityDetailsView Is Nothing Then OppotunityDetailsView = oOpprotunityView
            If Not OppotunityDetailsView Is Nothing Then
                Dim Tabs As System.Windows.Forms.TabControl = ACTAPPFunctions.FindControl("Tabs", OppotunityDetailsView)
                If Not Tabs Is Nothing Then
                    If Not Tabs.TabPages(TabName & "_GallanexCustomTab") Is Nothing Then
                        Dim A As System.Windows.Forms.TabPage = Tabs.TabPages(TabName & "_GallanexCustomTab")
                        Tabs.TabPages.RemoveByKey(TabName & "_GallanexCustomTab")
                        A.Dispose()
                        Tabs.Invalidate()
                    End If
                End If
            End If
        Catch Ex As Exception
            ' One exception ends the whole sweep, so views later in the order (company, group,
            ' opportunity) keep their tabs.
            LogError.Write(Ex, "ImpactDetailsViewRemoveTab")
        End Try
    End Sub

    Private Sub UpdateACTNavBar()
        Try
            ' Nothing is built before logon, so callers must call this again once the user is
            ' logged on.
            If Not Me.HostFramework.IsLoggedOn Then Exit Sub
            Select Case PluginMode
                Case PluginMode.HistoryBrowser
                    Try
                        ' Rows.Find looks up the primary key. If no row matches, the cast yields
                        ' Nothing and reading ListView throws, so the error is logged and the
                        ' Histories group is left as it was.
                        If CType(AvailViewsDataTable.Rows.Find("Act.UI.IHistoryListView"), Gallanex.Common.Classes.ModuleOptions.AvailViewsRow).ListView Then
                            ImpactNavBarCreateGroup("act-ui://com.act/application/menu/view/Histories", "Histories", 0, False, True)
                        Else
                            ImpactNavBarCreateGroup("act-ui://com.act/application/menu/view/Histories", "Histories", 0, False, False)
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "CustomViewsViewsAdd-1")
                    End Try
                Case PluginMode.NoteBrowser
                    Try
                        ' Unlike the Histories case, a false ListView removes the Notes group
                        ' outright instead of keeping it hidden.
                        If CType(AvailViewsDataTable.Rows.Find("Act.UI.INotesListView"), Gallanex.Common.Classes.ModuleOptions.AvailViewsRow).ListView Then
                            ImpactNavBarCreateGroup("act-ui://com.act/application/menu/view/Notes", "Notes", 0, False, True)
                        Else
                            ImpactNavBarRemoveGroup("act-ui://com.act/application/menu/view/Notes")
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "CustomViewsViewsAdd0")
                    End Try
                Case Else
                    Try

                        ' Histories and Notes each have their own Try, so a missing row for one
                        ' does not stop the other or the custom-table pass below.
                        Try
                            If CType(AvailViewsDataTable.Rows.Find("Act.UI.IHistoryListView"), Gallanex.Common.Classes.ModuleOptions.AvailViewsRow).ListView Then
                                ImpactNavBarCreateGroup("act-ui://com.act/application/menu/view/Histories", "Histories", 0, False, True)
                            Else
                                ImpactNavBarCreateGroup("act-ui://com.act/application/menu/view/Histories", "Histories", 0, False, False)
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "CustomViewsViewsAdd1a")
                        End Try
                        Try
                            If CType(AvailViewsDataTable.Rows.Find("Act.UI.INotesListView"), Gallanex.Common.Classes.ModuleOptions.AvailViewsRow).ListView Then
                                ImpactNavBarCreateGroup("act-ui://com.act/application/menu/view/Notes", "Notes", 0, False, True)
                            Else
                                ' In this branch a false ListView still creates the Notes group,
                                ' but hidden, rather than removing it as the NoteBrowser branch
                                ' does.
                                ImpactNavBarCreateGroup("act-ui://com.act/application/menu/view/Notes", "Notes", 0, False, False)
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "CustomViewsViewsAdd1b")
                        End Try

                        ' Every custom-table menu item is inserted at position 11 with a
                        ' separator, and these values are not changed inside the loop.
                        Dim HasSeperator As Boolean = True
                        Dim Position As Integer = 11

                        ' All view-menu entries whose text starts with "Toolkit" and ends with
                        ' "List" are hidden first. That pattern matches the "Toolkit <name> List"
                        ' captions from ImpactNavBarCreateGroup, so entries for views no longer
                        ' listed stay hidden before the loop below re-adds the listed ones.
                        For Each oCommandBarButton As Act.UI.Core.CommandBarButton In HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/view").SubItems
                            If oCommandBarButton.Text.StartsWith("Toolkit") And oCommandBarButton.Text.EndsWith("List") Then
                                oCommandBarButton.IsVisible = False
                            End If
                        Next

                        ' Only custom-table rows are handled. A false ListView removes the
                        ' explorer-bar group but leaves the menu item hidden by the step above.
                        For Each oRow As AvailViewsRow In AvailViewsDataTable.Rows
                            If oRow.ViewIsCustomTable Then
                                If oRow.ListView Then
                                    ImpactNavBarCreateGroup(GALLANEX_URN_VIEW & oRow.ViewKey, oRow.ViewCustomTableDisplayName, Position, HasSeperator, True)
                                Else
                                    ImpactNavBarRemoveGroup(GALLANEX_URN_VIEW & oRow.ViewKey)
                                End If
                            End If
                        Next

                        ' An empty table shows an "Impact Templates" group, and any non-empty
                        ' table removes it. In AppointmentManager mode both paths do nothing.
                        If AvailViewsDataTable.Rows.Count = 0 Then
                            Try
                                If ApplicationMode = GallanexEnumorators.ApplicationMode.AppointmentManager Then
                                Else
                                    ' The comparison is case-sensitive. Only exactly "TRUE"
                                    ' removes the group, and any other value adds it.
                                    If Preferences.GetValue("HideWizardTab") = "TRUE" Then
                                        If Not UltraExplorerBar Is Nothing AndAlso UltraExplorerBar.Groups.Exists(GALLANEX_URN_VIEW_NEW) Then
                                            UltraExplorerBar.Groups.RemoveAt(UltraExplorerBar.Groups.IndexOf(GALLANEX_URN_VIEW_NEW))
                                        End If
                                    Else

                                        Dim oUltraExplorerBarGroup As New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
                                        oUltraExplorerBarGroup.Key = GALLANEX_URN_VIEW_NEW
                                        oUltraExplorerBarGroup.Text = "Impact Templates"
                                        Dim bmp As Bitmap = Images.GetEmbeddedBitmap("Gallanex.UI.ImpactModule.jpg")
                                        oUltraExplorerBarGroup.Settings.AppearancesSmall.ActiveAppearance.Image = bmp
                                        oUltraExplorerBarGroup.Settings.AppearancesSmall.HeaderAppearance.Image = bmp
                                        oUltraExplorerBarGroup.Settings.AppearancesLarge.HeaderAppearance.Image = bmp
                                        ' The tag is what ImpactNavBar_GroupClick checks: a tag
                                        ' value equal to GALLANEX_URN_VIEW_NEW opens the about
                                        ' form instead of a view.
                                        Dim oQRObjectNamed As New ObjectNamed(oUltraExplorerBarGroup.Key, oUltraExplorerBarGroup.Text)
                                        oUltraExplorerBarGroup.Tag = oQRObjectNamed

                                        If Not UltraExplorerBar Is Nothing AndAlso Not UltraExplorerBar.Groups.Exists(oUltraExplorerBarGroup.Key) Then UltraExplorerBar.Groups.Add(oUltraExplorerBarGroup)
                                    End If
                                End If
                            Catch ex As Exception
                                LogError.Write(ex, "CustomViewsViewsAdd1e")
                            End Try
                        Else
                            Try
                                If ApplicationMode = GallanexEnumorators.ApplicationMode.AppointmentManager Then
                                Else
                                    If UltraExplorerBar.Groups.Exists(GALLANEX_URN_VIEW_NEW) Then UltraExplorerBar.Groups.RemoveAt(UltraExplorerBar.Groups.IndexOf(GALLANEX_URN_VIEW_NEW))
                                End If
                            Catch ex As Exception
                                LogError.Write(ex, "CustomViewsViewsAdd1f")
                            End Try
                        End If

                    Catch ex As Exception
                        LogError.Write(ex, "CustomViewsViewsAdd1")
                    End Try

            End Select
        Catch ex As Exception
            LogError.Write(ex, "CustomViewsViewsAdd")
        End Try
    End Sub

    ''' <summary>
    ''' Adds the menu item and, if missing, the explorer-bar group for a view. If the group already
    ''' exists, only its image and visibility are refreshed. The GALLANEX_RELATION and
    ''' TOOLKITEXTENDED_ACTV keys are skipped, compared case-insensitively.
    ''' </summary>
    Private Sub ImpactNavBarCreateGroup(ByVal ViewKey As String, ByVal DisplayName As String, ByVal Position As Integer, ByVal HasSeperator As Boolean, ByVal MakeVisible As Boolean)
        Try

            ' The comparison upper-cases both sides, so "…/view/gallanex_relation" is skipped as
            ' well, and neither a menu item nor a group is created for it.
            If Not ((ViewKey.ToUpper = "act-ui://com.act/application/menu/view/GALLANEX_RELATION".ToUpper) Or (ViewKey.ToUpper = "act-ui://com.act/application/menu/view/TOOLKITEXTENDED_ACTV".ToUpper)) Then

                ' The menu item is added on every call, even when the group already exists or
                ' there is no explorer bar. Its caption matches the pattern that UpdateACTNavBar
                ' hides, and its click goes to CustomViewsViewsMenu_Click with the view URN.
                ACTAPPFunctions.AddMenuItem(ViewKey, "Toolkit " & DisplayName & " List", New CommandHandler(AddressOf CustomViewsViewsMenu_Click), HostApplication, Position, HasSeperator, Nothing)

                ' Without an explorer bar, only the menu item is created.
                If UltraExplorerBar Is Nothing Then Exit Sub
                If Not UltraExplorerBar.Groups.Exists(ViewKey) Then
                    Dim oUltraExplorerBarGroup As New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
                    oUltraExplorerBarGroup.Key = ViewKey
                    oUltraExplorerBarGroup.Text = DisplayName
                    Dim bmp As Bitmap = Nothing
                    ' The default image is chosen by key, ignoring case. For example,
                    ' "…/view/Notes" gets the note icon, while any custom-table key such as
                    ' GALLANEX_URN_VIEW & "X" falls to NavBarCustomTable.bmp.
                    Select Case ViewKey.ToUpper
                        Case "act-ui://com.act/application/menu/view/Notes".ToUpper
                            bmp = CType(Images.GetEmbeddedIcon("Act.Shared.Images.note.ico"), System.Drawing.Icon).ToBitmap
                        Case "act-ui://com.act/application/menu/view/Histories".ToUpper
                            bmp = CType(Images.GetEmbeddedIcon("Act.Shared.Images.record_history.ico"), System.Drawing.Icon).ToBitmap
                        Case "act-ui://com.act/application/menu/view/CONTACT_CONTACT".ToUpper
                            bmp = CType(Images.GetEmbeddedIcon("Relationship.ico"), System.Drawing.Icon).ToBitmap
                        Case Else
                            bmp = Images.GetEmbeddedBitmapTransparent("NavBarCustomTable.bmp")
                    End Select
                    Try
                        ' A workgroup image named after DisplayName overrides the default icon.
                        ' For example, workgroup path "W" and name "Projects" give
                        ' "W\Gallanex\Toolkit\Projects.jpg". A read failure here is swallowed and
                        ' the default icon stays.
                        Dim sFile As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & DisplayName & ".jpg"
                        If System.IO.File.Exists(sFile) Then
                            Using fsImg As System.IO.FileStream = New System.IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read)
                                ' The decoded image is copied into a new Bitmap so it no longer
                                ' depends on the stream, which GDI+ otherwise needs open for the
                                ' image's lifetime.
                                bmp = New System.Drawing.Bitmap(System.Drawing.Bitmap.FromStream(fsImg))
                            End Using
                        End If
                    Catch ex As Exception

                    End Try
                    oUltraExplorerBarGroup.Settings.AppearancesSmall.ActiveAppearance.Image = bmp
                    oUltraExplorerBarGroup.Settings.AppearancesSmall.HeaderAppearance.Image = bmp
                    oUltraExplorerBarGroup.Settings.AppearancesLarge.HeaderAppearance.Image = bmp
                    ' The group's visibility comes from MakeVisible, so a group created hidden can
                    ' later be shown by the existing-group branch without being rebuilt.
                    oUltraExplorerBarGroup.Visible = MakeVisible
                    Dim oQRObjectNamed As New ObjectNamed(ViewKey, DisplayName)
                    oUltraExplorerBarGroup.Tag = oQRObjectNamed
                    If MakeVisible Then oUltraExplorerBarGroup.Visible = True
                    UltraExplorerBar.Groups.Add(oUltraExplorerBarGroup)
                Else
                    ' In this branch a failure to read the image is not caught locally. The outer
                    ' handler logs it, and the visibility update below is skipped.
                    Dim sFile As String = HostFramework.SupplementalFileManager.Workgroup.Path.ToString & "\Gallanex\Toolkit\" & DisplayName & ".jpg"
                    If System.IO.File.Exists(sFile) Then
                        Dim bmpImage As Bitmap = Nothing
                        Using fsImg As System.IO.FileStream = New System.IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read)
                            bmpImage = New System.Drawing.Bitmap(System.Drawing.Bitmap.FromStream(fsImg))
                        End Using
                        UltraExplorerBar.Groups(ViewKey).Settings.AppearancesSmall.ActiveAppearance.Image = bmpImage
                        UltraExplorerBar.Groups(ViewKey).Settings.AppearancesSmall.HeaderAppearance.Image = bmpImage
                        UltraExplorerBar.Groups(ViewKey).Settings.AppearancesLarge.HeaderAppearance.Image = bmpImage
                    End If
                    ' This is the only change made to an existing group when no workgroup image is
                    ' found.
                    UltraExplorerBar.Groups.Item(ViewKey).Visible = MakeVisible
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "ToolkitNavBarCreateGroup")
        End Try
    End Sub

    ''' <summary>
    ''' Custom-table groups are hidden rather than removed. A later ImpactNavBarCreateGroup call
    ''' then finds the existing group and only updates its image and visibility, while its menu item
    ''' is removed and re-added.
    ''' </summary>
    Private Sub ImpactNavBarRemove()
        Try
            For Each oRow As AvailViewsRow In AvailViewsDataTable.Rows
                If oRow.ViewIsCustomTable Then
                    Dim ViewName As String = GALLANEX_URN_VIEW & oRow.ViewKey
                    ACTAPPFunctions.RemoveMenuItem(ViewName, HostApplication)


                    If Not UltraExplorerBar Is Nothing AndAlso UltraExplorerBar.Groups.Exists(ViewName) Then
                        UltraExplorerBar.Groups(ViewName).Visible = False
                    End If

                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "ToolkitNavBarRemove")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike ImpactNavBarRemove, this method deletes the group. It does nothing when the bar is
    ''' missing or no group has that key.
    ''' </summary>
    Private Sub ImpactNavBarRemoveGroup(ByVal ViewName As String)
        Try
            If Not UltraExplorerBar Is Nothing AndAlso UltraExplorerBar.Groups.Exists(ViewName) Then
                UltraExplorerBar.Groups.RemoveAt(UltraExplorerBar.Groups.IndexOf(ViewName))
            End If
        Catch ex As Exception
            LogError.Write(ex, "ToolkitNavBarRemoveGroup")
        End Try
    End Sub

    Private Sub ImpactNavBar_GroupClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs)
        Try
            ' Groups built in this file carry an ObjectNamed tag. Any other group falls through to
            ' ShowViewACT.
            If TypeOf e.Group.Tag Is ObjectNamed Then
                ' The tag value is read late-bound and compared ignoring case.
                If e.Group.Tag.value.ToString.ToUpper = GALLANEX_URN_VIEW_NEW.ToUpper Then
                    ' The table is reloaded from preferences before the about form opens on the
                    ' toolkit page.
                    AvailViewsDataTable = Preferences.LoadModulesDataSet(HostFramework)
                    OpenAbout(Gallanex.Common.Views.frmAboutImpact.TabPageIndex.tpToolkit)
                Else
                    ' The group key, which is the same ViewKey used for the menu item, is passed
                    ' together with the tag's Name.
                    ShowViewCustom(e.Group.Key, e.Group.Tag.Name)
                End If
            Else
                ShowViewACT()
            End If

        Catch ex As Exception
            LogError.Write(ex, "CustomViewsViewsNavBar_Click")
        End Try
    End Sub

    Private Sub AddButtonsContactDetailView(ByVal Control As System.Windows.Forms.Control)
        Try
            ' The flag is cleared and the shared aNuPicklistControlRenameViews list is replaced
            ' before the controls are gathered again. Existing handlers are removed first, then
            ' the list is populated from Control, and only then are handlers added, so this order
            ' must be kept.
            FirstTimeLoadRenameViews = False
            ContactUIManager.RemoveHandlerForDetailsView(Control)
            aNuPicklistControlRenameViews = New System.Collections.ArrayList
            ContactUIManager.NuPicklistControlsPopulate(Control)
            ContactUIManager.NuPicklistControlsAddHandler(HostApplication, HostFramework)

        Catch ex As Exception
            LogError.Write(ex, "AddButtonHandlers")
        End Try
    End Sub

    Private Sub CustomMenuClick(ByVal ViewURN As String)
        Try
            Dim uid As String
            ' The URN is split at its last colon. For example, "…/Projects/NEW:42" gives
            ' ViewString "…/Projects/NEW" and uid "42". A URN with no colon makes LastIndexOf
            ' return -1, so Substring throws and the error is logged.
            Dim ViewString As String = ViewURN.Substring(0, ViewURN.LastIndexOf(":"))
            uid = ViewURN.Substring(ViewURN.LastIndexOf(":") + 1)

            Dim usrViewGeneric As usrViewGeneric = Nothing
            usrViewGeneric = ShowViewCustom(ViewString, uid)
            If Not usrViewGeneric Is Nothing Then
                ' The last path segment of ViewString picks the action. With "…/Projects/NEW" this
                ' is "NEW", which calls SubItemNew, while any segment other than NEW, MODIFY or
                ' DELETE only shows the view.
                Dim MenuOption As String = ViewString.Substring(ViewString.LastIndexOf("/") + 1).ToUpper
                Select Case MenuOption
                    Case "NEW"
                        usrViewGeneric.SubItemNew()
                    Case "MODIFY"
                        usrViewGeneric.SubItemEdit()
                    Case "DELETE"
                        usrViewGeneric.SubItemDelete()
                End Select
            End If

        Catch ex As Exception
            LogError.Write(ex, "CustomMenuClick")
        End Try
    End Sub

    Private Sub CustomViewsViewsMenu_Click(ByVal ViewURN As String)
        Try
            Dim uid As String = ViewURN.Substring(ViewURN.LastIndexOf("/") + 1)
            ShowViewCustom(ViewURN, uid)
            Exit Sub
        Catch ex As Exception
            LogError.Write(ex, "CustomViewsViewsMenu_Click")
        End Try
    End Sub

    Friend Sub SaveActiveTabPage(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' SelectedIndex is read late-bound, so a sender without that member throws and the
            ' error is logged. The index is stored as text under StartupRememberActiveTab.
            Preferences.SetValue("StartupRememberActiveTab", sender.SelectedIndex.ToString)
        Catch ex As Exception
            LogError.Write(ex, "SaveActiveTabPage")
        End Try
    End Sub

    Private Sub ResetMemory_click(ByVal Text As String)
        Try
            RefreshMemory()
            ' Memory is refreshed before the toolbar item is updated.
            UpdateToolBarItem(URN_AMM_ToolBar)
        Catch ex As Exception
            LogError.Write(ex, "ResetMemory_click")
        End Try
    End Sub

    Private Sub tmrRefreshMemory_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' The timer is disabled on its first tick, so each enable yields a single tick, and
            ' any error here is swallowed.
            tmrRefreshMemory.Enabled = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tmrRefreshToolBar_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try

            ' Errors from the update are swallowed without logging, unlike the other handlers.
            UpdateToolBarItem(URN_AMM_ToolBar)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub UpdateToolBarItem(ByVal urn As String)
        Try
        Catch ex As Exception
            LogError.Write(ex, "MMS:UpdateToolBarItem")
        End Try
    End Sub

    ''' <summary>
    ''' This list is Shared, so every ImpactforACT instance uses the one list, and
    ''' AddButtonsContactDetailView replaces it on each call.
    ''' </summary>
    Public Shared aNuPicklistControlRenameViews As System.Collections.ArrayList
End Class
