' The plugin class keeps its entries in the host's navigation in line with stored preference
' switches. It adds, hides or removes groups in a shared Infragistics explorer bar, and matching
' "Toolkit <DisplayName> List" items under the host's view menu. ImpactNavBarUpdate is the refresh
' entry point. It hides the existing Toolkit menu items, then calls ImpactNavBarCreateGroup or
' ImpactNavBarRemoveGroup for Histories, Notes, Relationships and each row of the "CustomViews"
' table in odsSubEntities, and finally shows or drops a "Start Here" group. Each created group
' carries an ObjectNamed tag that ImpactNavBar_GroupClick later reads to decide what a click
' opens. The file also removes custom detail-view tabs and resets handlers on the contact detail
' view.
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Infragistics.Win.UltraWinExplorerBar
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Utilities
Imports Act.UI.Core
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports Infragistics.Win

Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin

    ''' <summary>
    ''' Selects which branch ImpactNavBarUpdate takes. With ToolKit_Impact, neither single-entry
    ''' case there matches, so every refresh runs the full path.
    ''' </summary>
    Private Const PluginMode As Gallanex.Common.Utilities.GallanexEnumorators.PluginMode = GallanexEnumorators.PluginMode.ToolKit_Impact

    ''' <summary>
    ''' Shared, so every instance of the class works on the same explorer bar. While it is Nothing,
    ''' group work is skipped or fails into a logged catch, but menu items are still added.
    ''' </summary>
    Friend Shared Property UltraExplorerBar() As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar

#Region "Impact Details View"
    ''' <summary>
    ''' Tabs are keyed as TabName &amp; "_GallanexCustomTab", for example
    ''' "Projects_GallanexCustomTab". All four detail views are checked. A view or tab that is not
    ''' found is skipped, so it is fine to call this when the tab is already gone.
    ''' </summary>
    Private Sub ImpactDetailsViewRemoveTab(ByVal TabName As String)
        ' Any failure is logged under the method name, so the caller is never interrupted by a
        ' missing or changed host control.
        Try

            ' The same tab key is searched in each of the four host detail views, because a custom
            ' tab may have been added to any of them.
            For Each ControlName In New String() {"ContactDetailView", "GroupDetailView", "CompanyDetailView", "OpportunityDetailView"}
                Dim Control = Gallanex.Common.Classes.ACTAPPFunctions.FindControl(ControlName, HostApplication)
                If Control IsNot Nothing Then
                    ' The tab control is looked up by the name "Tabs" inside the view found above,
                    ' not across the whole application.
                    Dim Tabs As TabControl = Gallanex.Common.Classes.ACTAPPFunctions.FindControl("Tabs", Control)
                    If Tabs IsNot Nothing Then
                        If Tabs.TabPages(TabName & "_GallanexCustomTab") IsNot Nothing Then
                            ' The page reference is taken before RemoveByKey, because after
                            ' removal the page can no longer be reached by key, and it still has
                            ' to be disposed.
                            Dim oldPage As TabPage = Tabs.TabPages(TabName & "_GallanexCustomTab")
                            Tabs.TabPages.RemoveByKey(TabName & "_GallanexCustomTab")
                            oldPage.Dispose()
                            ' Forces the tab strip to repaint so the removed tab disappears at
                            ' once.
                            Tabs.Invalidate()
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ImpactDetailsViewRemoveTab")
        End Try
    End Sub

#End Region

#Region " Navigation Bar "


    Private Sub ImpactNavBarUpdate()
        Try
            ' In NoteHistory mode the Histories group is always created, only shown or hidden. In
            ' Notes mode a disabled Notes group is removed outright. Both modes return without
            ' touching any other entry.
            Select Case PluginMode
                Case GallanexEnumorators.PluginMode.NoteHistory
                    Try
                        If PreferencesHistoryList.GetValue("MasterSwitch").ToString.ToUpper = "TRUE" Then
                            ImpactNavBarCreateGroup("act-ui://com.act/application/menu/view/Histories", "Histories", 0, False, True)
                        Else
                            ImpactNavBarCreateGroup("act-ui://com.act/application/menu/view/Histories", "Histories", 0, False, False)
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "CustomViewsViewsAdd-1")
                    End Try
                    Return

                Case GallanexEnumorators.PluginMode.Notes
                    Try
                        If PreferencesNoteList.GetValue("MasterSwitch").ToString.ToUpper = "TRUE" Then
                            ImpactNavBarCreateGroup("act-ui://com.act/application/menu/view/Notes", "Notes", 0, False, True)
                        Else
                            ImpactNavBarRemoveGroup("act-ui://com.act/application/menu/view/Notes")
                        End If
                    Catch ex As Exception
                        LogError.Write(ex, "CustomViewsViewsAdd0")
                    End Try
                    Return

            End Select
            Try
                ' With no tables loaded the method exits before hiding anything, so the menu and
                ' bar keep whatever state they had.
                If odsSubEntities.Tables.Count = 0 Then Exit Sub
                Dim vCommandBarControl As CommandBarButton
                ' Walks the sub items of the view menu in the host's "Connected Menus" command
                ' bar, which is where ImpactNavBarCreateGroup adds its items.
                For Each vCommandBarControl In Me.HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/view").SubItems

                    ' This matches the "Toolkit <DisplayName> List" text that
                    ' ImpactNavBarCreateGroup gives its menu items. Every such item is hidden
                    ' before the views below are processed again, so only the items they add
                    ' stay visible. Each sub item is cast to CommandBarButton; if one is not,
                    ' the exception goes to the outer catch and nothing after this loop runs.
                    If CType(vCommandBarControl, Act.UI.Core.CommandBarControl).Text.StartsWith("Toolkit") And CType(vCommandBarControl, Act.UI.Core.CommandBarControl).Text.EndsWith("List") Then
                        CType(vCommandBarControl, Act.UI.Core.CommandBarControl).IsVisible = False
                    End If
                Next
                'Histories
                Try
                    ' The keys are built per database. For a database named Sales, the master key
                    ' is "Sales.MasterSwitch.Act.UI.IHistoryListView". Master off removes the
                    ' group, while master on re-adds the menu item and the group. The NavBarSwitch
                    ' value then decides only whether the group is visible.
                    If Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.IHistoryListView").ToString.ToUpper = "TRUE" Then
                        Dim MakeHistoryVisible As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".NavBarSwitch.act-ui://com.act/application/menu/view/Histories").ToString.ToUpper
                        ' An empty NavBarSwitch counts as visible, so a database with no stored
                        ' choice shows the group. Any value other than "TRUE" or empty keeps the
                        ' group but hides it.
                        If MakeHistoryVisible = "TRUE" Or MakeHistoryVisible = String.Empty Then
                            ImpactNavBarCreateGroup("act-ui://com.act/application/menu/view/Histories", "Histories", 0, False, True)
                        Else
                            ImpactNavBarCreateGroup("act-ui://com.act/application/menu/view/Histories", "Histories", 0, False, False)
                        End If
                    Else
                        ' Removes only the explorer bar group. The menu item stays hidden from the
                        ' loop above, because it is not re-added.
                        ImpactNavBarRemoveGroup("act-ui://com.act/application/menu/view/Histories")
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "CustomViewsViewsAdd1a")
                End Try
                'Notes
                Try
                    ' Same rules as Histories, keyed on the notes list view and the Notes view
                    ' URN.
                    If Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.INotesListView").ToString.ToUpper = "TRUE" Then
                        Dim MakeNotesVisible As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".NavBarSwitch.act-ui://com.act/application/menu/view/Notes").ToString.ToUpper
                        If MakeNotesVisible = "TRUE" Or MakeNotesVisible = String.Empty Then
                            ImpactNavBarCreateGroup("act-ui://com.act/application/menu/view/Notes", "Notes", 0, False, True)
                        Else
                            ImpactNavBarCreateGroup("act-ui://com.act/application/menu/view/Notes", "Notes", 0, False, False)
                        End If
                    Else
                        ImpactNavBarRemoveGroup("act-ui://com.act/application/menu/view/Notes")
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "CustomViewsViewsAdd1b")
                End Try

                'Relationships
                Try
                    If Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch.Act.UI.IRelationListView").ToString.ToUpper = "TRUE" Then

                        ' The CONTACT_CONTACT suffix of this key is also what makes
                        ' ImpactNavBarCreateGroup pick the relationship icon.
                        Dim MakeRelationsVisible As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".NavBarSwitch.act-ui://com.act/application/menu/view/CONTACT_CONTACT").ToString.ToUpper
                        If MakeRelationsVisible = "TRUE" Or MakeRelationsVisible = String.Empty Then
                            ImpactNavBarCreateGroup("act-ui://com.act/application/menu/view/CONTACT_CONTACT", "Relationships", 0, False, True)
                        Else
                            ImpactNavBarCreateGroup("act-ui://com.act/application/menu/view/CONTACT_CONTACT", "Relationships", 0, False, False)
                        End If
                    Else
                        ImpactNavBarRemoveGroup("act-ui://com.act/application/menu/view/CONTACT_CONTACT")
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "CustomViewsViewsAdd1c")
                End Try

                'Custom View
                Dim MakeVisible As Boolean = True
                ' Incremented only before a visible view, so views in order A (shown), B (hidden),
                ' C (shown) get positions 12, 12 and 13. The first shown view lands at 12.
                Dim NavBarPosition As Integer = 11

                If odsSubEntities.Tables.Contains("CustomViews") Then
                For Each rowCustomView As DataRow In odsSubEntities.Tables("CustomViews").Rows
                    Try
                        ' The master key joins database, "MasterSwitch", the custom view prefix
                        ' and the row's Name, for example
                        ' "Sales.MasterSwitch.Gallanex.UI.iCustomView_Orders".
                        If Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch." & "Gallanex.UI.iCustomView" & "_" & rowCustomView("Name")).ToString.ToUpper = "TRUE" Then
                            Dim makeNavBarVisible As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".NavBarSwitch." & GALLANEX_URN_VIEW & rowCustomView("Name")).ToString.ToUpper
                            If makeNavBarVisible = "TRUE" Or makeNavBarVisible = String.Empty Then
                                NavBarPosition += 1
                                If makeNavBarVisible = String.Empty Then
                                    ' An empty NavBarSwitch is written back as "TRUE", so later
                                    ' refreshes read an explicit value instead of relying on the
                                    ' empty default.
                                    Preferences.SetValue(Preferences.CurrentDatabaseName & ".NavBarSwitch." & GALLANEX_URN_VIEW & rowCustomView("Name"), "TRUE")
                                End If

                                ' The group key is the view URN plus the row's Name, while the
                                ' visible text comes from DisplayName. ImpactNavBarRemove builds
                                ' the same key from Name.
                                ImpactNavBarCreateGroup(GALLANEX_URN_VIEW & rowCustomView("Name"), rowCustomView("DisplayName"), NavBarPosition, MakeVisible, True)
                            Else
                                ImpactNavBarCreateGroup(GALLANEX_URN_VIEW & rowCustomView("Name"), rowCustomView("DisplayName"), NavBarPosition, MakeVisible, False)
                            End If
                            MakeVisible = False
                        Else
                            ' A view whose master switch is off loses its group. Its menu item
                            ' stays hidden from the loop above.
                            ImpactNavBarRemoveGroup(GALLANEX_URN_VIEW & rowCustomView("Name"))
                        End If
                    Catch ex As Exception
                        ' Each row is guarded on its own, so one bad row is logged and the
                        ' remaining views are still processed.
                        LogError.Write(ex, "CustomViewsViewsAdd1d")
                    End Try
                Next
                End If

                ' Create View
                If odsSubEntities.Tables.Contains("CustomViews") Then
                    ' The "Start Here" group is considered only when the table has no rows. Any
                    ' custom view makes the Else branch remove it.
                    If odsSubEntities.Tables("CustomViews").Rows.Count = 0 Then
                        Try
                            If Not ApplicationMode = GallanexEnumorators.ApplicationMode.SBA Then
                                ' The "Start Here" entry is offered only when there are no custom
                                ' views, and never in SBA mode. A HideWizardTab value of exactly
                                ' "TRUE" removes the entry; any other value adds it.
                                If Preferences.GetValue("HideWizardTab") = "TRUE" Then
                                    If UltraExplorerBar IsNot Nothing Then
                                        If UltraExplorerBar.Groups.Exists(GALLANEX_URN_VIEW_NEW) Then
                                            UltraExplorerBar.Groups.RemoveAt(UltraExplorerBar.Groups.IndexOf(GALLANEX_URN_VIEW_NEW))
                                        End If
                                    End If
                                Else
                                    ' The group is keyed by GALLANEX_URN_VIEW_NEW, and that same
                                    ' value goes into its ObjectNamed tag. ImpactNavBar_GroupClick
                                    ' compares that tag value to decide to open the welcome
                                    ' wizard.
                                    Dim groupNew As UltraExplorerBarGroup = New UltraExplorerBarGroup
                                    groupNew.Key = GALLANEX_URN_VIEW_NEW
                                    groupNew.Text = "Impact - Start Here!"
                                    Dim vImage As Bitmap = Images.GetEmbeddedBitmap("Gallanex.UI.Impact.bmp")
                                    groupNew.Settings.AppearancesSmall.ActiveAppearance.Image = vImage
                                    groupNew.Settings.AppearancesSmall.HeaderAppearance.Image = vImage
                                    groupNew.Settings.AppearancesLarge.HeaderAppearance.Image = vImage
                                    Dim UserInfo As ObjectNamed = New ObjectNamed(groupNew.Key, groupNew.Text)
                                    groupNew.Tag = UserInfo
                                    ' A group is built on every refresh but added only when none
                                    ' with this key exists, so repeated refreshes never duplicate
                                    ' it.
                                    If UltraExplorerBar IsNot Nothing AndAlso UltraExplorerBar.Groups.Exists(groupNew.Key) = False Then
                                        UltraExplorerBar.Groups.Add(groupNew)
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "CustomViewsViewsAdd1e")
                        End Try
                    Else
                        Try
                            ' Once at least one custom view exists, the start group is taken off
                            ' the bar.
                            ImpactNavBarRemoveGroup(GALLANEX_URN_VIEW_NEW)

                        Catch ex As Exception
                            LogError.Write(ex, "CustomViewsViewsAdd1f")
                        End Try
                    End If

                Else
                    ' A missing "CustomViews" table is treated like an empty one: the start group
                    ' is offered with the same HideWizardTab and SBA rules.
                    Try
                        If Not ApplicationMode = GallanexEnumorators.ApplicationMode.SBA Then
                            If Preferences.GetValue("HideWizardTab") = "TRUE" Then
                                ' This branch reads UltraExplorerBar.Groups without a Nothing
                                ' check. A Nothing bar raises an exception here, which the catch
                                ' below logs.
                                If UltraExplorerBar.Groups.Exists(GALLANEX_URN_VIEW_NEW) Then
                                    UltraExplorerBar.Groups.RemoveAt(UltraExplorerBar.Groups.IndexOf(GALLANEX_URN_VIEW_NEW))
                                End If
                            Else
                                Dim groupNew As UltraExplorerBarGroup = New UltraExplorerBarGroup
                                groupNew.Key = GALLANEX_URN_VIEW_NEW
                                groupNew.Text = "Impact - Start Here!"
                                Dim vImage As Bitmap = Images.GetEmbeddedBitmap("Gallanex.UI.Impact.bmp")
                                groupNew.Settings.AppearancesSmall.ActiveAppearance.Image = vImage
                                groupNew.Settings.AppearancesSmall.HeaderAppearance.Image = vImage
                                groupNew.Settings.AppearancesLarge.HeaderAppearance.Image = vImage

                                Dim UserInfo As ObjectNamed = New ObjectNamed(groupNew.Key, groupNew.Text)
                                groupNew.Tag = UserInfo
                                If UltraExplorerBar IsNot Nothing AndAlso UltraExplorerBar.Groups.Exists(groupNew.Key) = False Then
                                    UltraExplorerBar.Groups.Add(groupNew)
                                End If
                            End If
                        End If

                    Catch ex As Exception
                        LogError.Write(ex, "CustomViewsViewsAdd1f")
                    End Try
                End If
            Catch ex As Exception
                LogError.Write(ex, "CustomViewsViewsAdd1")
            End Try
        Catch ex As Exception
            LogError.Write(ex, "CustomViewsViewsAdd")
        End Try
    End Sub

    ''' <summary>
    ''' A menu item is added on every call. Its text "Toolkit &lt;DisplayName&gt; List" is what the
    ''' hiding loop in ImpactNavBarUpdate matches. The group itself is created once per key and on
    ''' later calls only has its image and visibility refreshed.
    ''' </summary>
    Private Sub ImpactNavBarCreateGroup(ByVal ViewKey As String, ByVal DisplayName As String, ByVal Position As Integer, ByVal HasSeperator As Boolean, ByVal MakeVisible As Boolean)
        Try
            ' Every such menu item routes its click to CustomViewsViewsMenu_Click, whatever view
            ' it stands for.
            Gallanex.Common.Classes.ACTAPPFunctions.AddMenuItem(ViewKey, "Toolkit " & DisplayName & " List", New Act.UI.CommandHandler(AddressOf CustomViewsViewsMenu_Click), HostApplication, Position, HasSeperator, Nothing)
            If UltraExplorerBar IsNot Nothing Then
                If Not UltraExplorerBar.Groups.Exists(ViewKey) Then
                    Dim newGroup As UltraExplorerBarGroup = New UltraExplorerBarGroup
                    newGroup.Key = ViewKey
                    newGroup.Text = DisplayName
                    Dim vImage As Bitmap = Nothing
                    ' The icon is chosen from the key's text after the last "/", upper-cased. For
                    ' example, ".../menu/view/Histories" gives "HISTORIES". Custom view keys match
                    ' no case and get the default table bitmap.
                    Select Case ViewKey.Substring(ViewKey.LastIndexOf("/") + 1).ToUpper
                        Case "NOTES"
                            vImage = Images.GetEmbeddedIcon("Act.Shared.Images.note.ico").ToBitmap
                        Case "HISTORIES"
                            vImage = Images.GetEmbeddedIcon("Act.Shared.Images.record_history.ico").ToBitmap
                        Case "CONTACT_CONTACT"
                            vImage = Images.GetEmbeddedIcon("Relationship.ico").ToBitmap
                        Case Else
                            vImage = Images.GetEmbeddedBitmapTransparent("NavBarCustomTable.bmp")
                    End Select
                    Try
                        ' A file named "<DisplayName>.jpg" in the shared preference folder
                        ' overrides the built-in icon. Copying it into a new Bitmap lets both the
                        ' stream and the source image be closed at once. Read errors are ignored
                        ' and keep the built-in icon.
                        Dim customImage As String = Preferences.PreferenceFolderShared & DisplayName & ".jpg"
                        If System.IO.File.Exists(customImage) Then
                            Using lxImage As New System.IO.FileStream(customImage, IO.FileMode.Open, IO.FileAccess.Read)
                                Using lxSource As Image = Image.FromStream(lxImage)
                                    vImage = New Bitmap(lxSource)
                                End Using
                            End Using
                        End If
                    Catch ex As Exception

                    End Try
                    newGroup.Settings.AppearancesSmall.ActiveAppearance.Image = vImage
                    newGroup.Settings.AppearancesSmall.HeaderAppearance.Image = vImage

                    newGroup.Settings.AppearancesLarge.HeaderAppearance.Image = vImage
                    ' The group's visibility follows MakeVisible, so a disabled view still has a
                    ' group, just hidden.
                    newGroup.Visible = MakeVisible

                    ' The tag holds the key and display name. ImpactNavBar_GroupClick reads them
                    ' to open the matching view.
                    Dim UserInfo As ObjectNamed = New ObjectNamed(ViewKey, DisplayName)
                    newGroup.Tag = UserInfo
                    If MakeVisible Then newGroup.Visible = True

                    UltraExplorerBar.Groups.Add(newGroup)
                Else
                    ' For an existing group, the image is replaced only when a custom file exists.
                    ' Here a read error goes to the outer catch, which also skips the visibility
                    ' update below.
                    Dim customImage As String = Preferences.PreferenceFolderShared & DisplayName & ".jpg"
                    If System.IO.File.Exists(customImage) Then
                        Dim vImage As Bitmap = Nothing
                        Using lxImage As New System.IO.FileStream(customImage, IO.FileMode.Open, IO.FileAccess.Read)
                            Using lxSource As Image = Image.FromStream(lxImage)
                                vImage = New Bitmap(lxSource)
                            End Using
                        End Using
                        UltraExplorerBar.Groups(ViewKey).Settings.AppearancesSmall.ActiveAppearance.Image = vImage
                        UltraExplorerBar.Groups(ViewKey).Settings.AppearancesSmall.HeaderAppearance.Image = vImage
                        UltraExplorerBar.Groups(ViewKey).Settings.AppearancesLarge.HeaderAppearance.Image = vImage
                    End If
                    ' Visibility is reapplied on every refresh, so a NavBarSwitch change takes
                    ' effect without recreating the group.
                    UltraExplorerBar.Groups(ViewKey).Visible = MakeVisible
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "ToolkitNavBarCreateGroup")
        End Try
    End Sub


    ''' <summary>
    ''' Takes the custom view menu items off and hides their groups rather than removing them, so a
    ''' later ImpactNavBarCreateGroup finds and reshows the same group. Histories, Notes and
    ''' Relationships are not touched.
    ''' </summary>
    Private Sub ImpactNavBarRemove()

        Try
            If odsSubEntities.Tables.Count = 0 Then Exit Sub
            ' Reads Tables("CustomViews") whenever any table exists. If that table is absent, the
            ' exception is caught and logged.
            For Each rowCustomView As DataRow In odsSubEntities.Tables("CustomViews").Rows
                Dim ViewName As String = GALLANEX_URN_VIEW & rowCustomView("Name")
                Gallanex.Common.Classes.ACTAPPFunctions.RemoveMenuItem(ViewName, HostApplication)
                If UltraExplorerBar IsNot Nothing Then
                    If UltraExplorerBar.Groups.Exists(ViewName) Then
                        UltraExplorerBar.Groups(ViewName).Visible = False
                    End If
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "ToolkitNavBarRemove")
        End Try
    End Sub
    ''' <summary>
    ''' Removes only the explorer bar group; any menu item for the key is left as it is. A key that
    ''' is not on the bar, or a Nothing bar, is a no-op.
    ''' </summary>
    Private Sub ImpactNavBarRemoveGroup(ByVal ViewName As String)
        Try
            If UltraExplorerBar IsNot Nothing Then
                If UltraExplorerBar.Groups.Exists(ViewName) Then
                    UltraExplorerBar.Groups.RemoveAt(UltraExplorerBar.Groups.IndexOf(ViewName))
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "ToolkitNavBarRemoveGroup")
        End Try
    End Sub

    Private Sub ImpactNavBar_GroupClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.GroupEventArgs)
        Try
            ' Only groups this plugin created carry an ObjectNamed tag. Any other group is treated
            ' as a host group and switches back to the host view.
            If TypeOf e.Group.Tag Is ObjectNamed Then
                ' Tag is typed Object, so value and Name are read through late binding. The
                ' comparison ignores case.
                If e.Group.Tag.value.ToString.ToUpper = GALLANEX_URN_VIEW_NEW.ToUpper Then
                    ' A new wizard is built on each click of the start group. After showWizard
                    ' returns, odsSubEntities is reloaded from preferences, so later refreshes and
                    ' clicks read the current view list.
                    WelcomeWizard = New WelcomeWizard(HostApplication, HostFramework, odsSubEntities)
                    WelcomeWizard.showWizard(True)
                    odsSubEntities = Preferences.GetSubEntitiesDataSet(HostFramework)
                    OpenAbout("")
                Else
                    ' The group key is the custom view URN, and the tag's Name is the display name
                    ' given when the group was created.
                    ShowViewCustom(e.Group.Key, e.Group.Tag.Name)
                End If
            Else
                ' Host groups hand control back to the host's own view before the current view
                ' name is checked.
                ShowViewACT()
                Select Case HostApplication.CurrentViewName
                    Case "Act.UI.IContactDetailView", "Act.UI.IContactListView"
                        Try
                        Catch ex As Exception

                        End Try
                    Case "Act.UI.ICompanyListView"
                End Select
            End If
        Catch ex As Exception
            LogError.Write(ex, "CustomViewsViewsNavBar_Click")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The calls run in a fixed order for the given detail-view control. ContactUIManager first
    ''' detaches from the control, then the rename list is replaced with an empty ArrayList. Only
    ''' then are the picklist controls gathered and handlers attached through the host application
    ''' and framework.
    ''' </summary>
    Private Sub AddButtonsContactDetailView(ByVal Control As System.Windows.Forms.Control)
        Try
            FirstTimeLoadRenameViews = False
            ContactUIManager.RemoveHandlerForDetailsView(Control)
            aNuPicklistControlRenameViews = New ArrayList

            ContactUIManager.NuPicklistControlsPopulate(Control)
            ContactUIManager.NuPicklistControlsAddHandler(HostApplication, HostFramework)
        Catch ex As Exception
            ' Failures are logged under "AddButtonHandlers", not the method's own name, so search
            ' the log for that text.
            LogError.Write(ex, "AddButtonHandlers")
        End Try
    End Sub

End Class
