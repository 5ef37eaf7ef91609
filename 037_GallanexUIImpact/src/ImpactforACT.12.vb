' Keeps the host application's View menu and the Infragistics explorer bar in step with the
' plugin's preferences. ImpactNavBarUpdate reads per-database MasterSwitch and NavBarSwitch
' preferences for the built-in Histories, Notes and Relationships views and for each row of the
' CustomViews table in odsSubEntities. For each view it then calls ImpactNavBarCreateGroup to add
' a menu item and add or re-show a group, or ImpactNavBarRemoveGroup to drop the group. It also
' adds or removes an "Impact - Start Here!" group depending on whether any custom view rows exist.
' ImpactNavBarRemove hides every custom view group and removes its menu item, and every method
' logs exceptions through LogError.Write instead of raising them.
Imports System.Windows.Forms
Imports System.Drawing

Imports Act.UI.Core

Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTAPPFunctions
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Classes.GallanexPlugin
Imports Gallanex.Common.Hook

Imports System.Windows.Forms.Application
Imports Infragistics.Win.UltraWinExplorerBar

Partial Public Class ImpactforACT
    Implements Act.UI.IPlugin

#Region " Declarations & Structures "

#If False Then ' Repeats of PluginMode and GALLANEX_URN_VIEW_NEW, built once from ImpactforACT.vb.
    Private Const PluginMode As GallanexEnumorators.PluginMode = GallanexEnumorators.PluginMode.Configuration

    Public Const GALLANEX_URN_VIEW_NEW As String = "act-ui://com.act/application/menu/view/CreateNewView"
#End If

#End Region

#Region " Nav Bar Modifications "

    ' tries to find the nav bar group for the custom views
    Private Sub ImpactNavBarUpdate()
        ' Each view's handling sits in its own Try block with a distinct LogError tag. A failure
        ' on one view is logged under that tag and the next view is still processed; only failures
        ' outside those inner blocks reach the outer tags.
        Try
            Dim PluginMode As GallanexEnumorators.PluginMode = GallanexEnumorators.PluginMode.Configuration

            ' In Listview mode the Histories group is always created and is visible only when the
            ' history-list MasterSwitch reads TRUE in any letter case. In Notelist mode the Notes
            ' group is removed instead when its switch is not TRUE.
            If PluginMode = GallanexEnumorators.PluginMode.Listview Then
                Try
                    If Me.PreferencesHistoryList.GetValue("MasterSwitch").ToString.ToUpper = "TRUE" Then
                        Me.ImpactNavBarCreateGroup(GALLANEX_URN_VIEW & "Histories", "Histories", 0, False, True)
                    Else
                        Me.ImpactNavBarCreateGroup(GALLANEX_URN_VIEW & "Histories", "Histories", 0, False, False)
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "CustomViewsViewsAdd-1")
                End Try
            ElseIf PluginMode = GallanexEnumorators.PluginMode.Notelist Then
                Try
                    If Me.PreferencesNoteList.GetValue("MasterSwitch").ToString.ToUpper = "TRUE" Then
                        Me.ImpactNavBarCreateGroup(GALLANEX_URN_VIEW & "Notes", "Notes", 0, False, True)
                    Else
                        ImpactNavBarRemoveGroup(GALLANEX_URN_VIEW & "Notes")
                    End If
                Catch ex As Exception
                    LogError.Write(ex, "CustomViewsViewsAdd0")
                End Try
            Else
                Try
                    ' With no tables loaded the method returns before touching the menu or the
                    ' explorer bar, so all existing groups stay as they are.
                    If Me.odsSubEntities.Tables.Count = 0 Then Exit Sub
                    ' Main Group View Toolkit Views
                    ' Remove Act 7.0 menu items this 'should' remove the items to replace them
                    ' with our own
                    Dim AppSubItemsToolkit As CommandBarControl() = Me.HostApplication.Explorer.CommandBarCollection("Connected Menus").ControlCollection("act-ui://com.act/application/menu/view").SubItems
                    Dim iAppSubItemCountToolkit As Integer
                    For iAppSubItemCountToolkit = 0 To AppSubItemsToolkit.Length - 1
                        ' The cast expects every View sub item to be a CommandBarButton. If one is
                        ' not, the exception jumps to the CustomViewsViewsAdd1 handler and none of
                        ' the later groups are updated in this call.
                        Dim CustomIcon As CommandBarButton = CType(AppSubItemsToolkit(iAppSubItemCountToolkit), CommandBarButton)
                        ' This pattern matches the captions built in ImpactNavBarCreateGroup
                        ' ("Toolkit " & DisplayName & " List"). Those menu entries are hidden here
                        ' before the groups below add them again.
                        If CustomIcon.Text.StartsWith("Toolkit") And CustomIcon.Text.EndsWith("List") Then
                            CustomIcon.IsVisible = False
                        End If
                    Next

                    Dim bControlPanel As Boolean = False
                    If bControlPanel = True Then
                        Me.ImpactNavBarRemoveGroup(GALLANEX_URN_VIEW & "Histories")
                        Me.ImpactNavBarRemoveGroup(GALLANEX_URN_VIEW & "Notes")
                        Me.ImpactNavBarRemoveGroup(GALLANEX_URN_VIEW & "CONTACT_CONTACT")
                    Else

                        Try
                            ' ToUpper makes the MasterSwitch test case-insensitive, so "true" or
                            ' "True" also count. For example, for database Sales the key read is
                            ' "Sales.MasterSwitch.Act.UI.IHistoryListView".
                            If Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch." & "Act.UI.IHistoryListView").ToString.ToUpper = "TRUE" Then
                                Dim tempValue As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".NavBarSwitch." & "act-ui://com.act/application/menu/view/Histories").ToString.ToUpper
                                ' An empty NavBarSwitch counts as visible, so a view enabled
                                ' before this switch was stored shows by default. Unlike the
                                ' custom views below, the empty value is not written back here.
                                If tempValue = "TRUE" Or tempValue = String.Empty Then
                                    Me.ImpactNavBarCreateGroup(GALLANEX_URN_VIEW & "Histories", "Histories", 0, False, True)
                                Else
                                    Me.ImpactNavBarCreateGroup(GALLANEX_URN_VIEW & "Histories", "Histories", 0, False, False)
                                End If
                            Else
                                Me.ImpactNavBarRemoveGroup(GALLANEX_URN_VIEW & "Histories")
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "CustomViewsViewsAdd1a")
                        End Try

                        Try
                            ' Same pattern as Histories: MasterSwitch decides whether the group is
                            ' created or removed, and NavBarSwitch decides whether it is visible.
                            ' The separate Try keeps a failure here from skipping the
                            ' Relationships step.
                            If Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch." & "Act.UI.INotesListView").ToString.ToUpper = "TRUE" Then
                                Dim tempValue As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".NavBarSwitch." & "act-ui://com.act/application/menu/view/Notes").ToString.ToUpper
                                If tempValue = "TRUE" Or tempValue = String.Empty Then
                                    Me.ImpactNavBarCreateGroup(GALLANEX_URN_VIEW & "Notes", "Notes", 0, False, True)
                                Else
                                    Me.ImpactNavBarCreateGroup(GALLANEX_URN_VIEW & "Notes", "Notes", 0, False, False)
                                End If
                            Else
                                Me.ImpactNavBarRemoveGroup(GALLANEX_URN_VIEW & "Notes")
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "CustomViewsViewsAdd1b")
                        End Try

                        Try
                            ' The Relationships group uses the key suffix CONTACT_CONTACT but the
                            ' caption Relationships. That caption also forms the menu text
                            ' "Toolkit Relationships List" and the name of the optional icon file
                            ' Relationships.jpg.
                            If Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch." & "Act.UI.IRelationListView").ToString.ToUpper = "TRUE" Then
                                Dim tempValue As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".NavBarSwitch." & "act-ui://com.act/application/menu/view/CONTACT_CONTACT").ToString.ToUpper
                                If tempValue = "TRUE" Or tempValue = String.Empty Then
                                    Me.ImpactNavBarCreateGroup(GALLANEX_URN_VIEW & "CONTACT_CONTACT", "Relationships", 0, False, True)
                                Else
                                    Me.ImpactNavBarCreateGroup(GALLANEX_URN_VIEW & "CONTACT_CONTACT", "Relationships", 0, False, False)
                                End If
                            Else
                                Me.ImpactNavBarRemoveGroup(GALLANEX_URN_VIEW & "CONTACT_CONTACT")
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "CustomViewsViewsAdd1c")
                        End Try

                    End If


                    Dim Visible As Boolean = True
                    ' subPosition is the menu position passed for each custom view. It starts at
                    ' 11 and grows only before a visible view, so views A visible, B hidden and C
                    ' visible get positions 12, 12 and 13.
                    Dim subPosition As Integer = 11

                    ' Loop to check each custom view
                    If Me.odsSubEntities.Tables.Contains("CustomViews") Then
                    For Each drCustomView As DataRow In Me.odsSubEntities.Tables("CustomViews").Rows
                        Try
                            ' Example key for database "Sales" and view Name "Projects":
                            ' "Sales.MasterSwitch.Gallanex.UI.iCustomView_Projects". MasterSwitch
                            ' decides whether the view exists at all, and NavBarSwitch decides
                            ' whether it is visible.
                            Dim MasterSwitch As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".MasterSwitch." & "Gallanex.UI.iCustomView" & "_" & drCustomView.Item("Name")).ToString.ToUpper
                            ' A view whose MasterSwitch is not TRUE only has its explorer bar
                            ' group removed; its menu item is not touched in this loop.
                            If MasterSwitch = "TRUE" Then
                                ' This code was added to ensure that previous custom views in preferences were assumed to be visible
                                ' before making preferences invisible/visible selectable, they will be selected by default if a new
                                ' custom view is added - will be empty string if this is the case
                                Dim NavBarSwitch As String = Preferences.GetValue(Preferences.CurrentDatabaseName & ".NavBarSwitch." & GALLANEX_URN_VIEW & drCustomView.Item("Name")).ToString.ToUpper
                                If NavBarSwitch = "TRUE" Or NavBarSwitch = String.Empty Then
                                    subPosition += 1
                                    If NavBarSwitch = String.Empty Then
                                        ' Writing TRUE back makes the default explicit, so on the
                                        ' next call this view takes the TRUE test rather than the
                                        ' empty-string test.
                                        Preferences.SetValue(Preferences.CurrentDatabaseName & ".NavBarSwitch." & GALLANEX_URN_VIEW & drCustomView.Item("Name"), "TRUE")
                                    End If
                                    ' The separator flag is cleared only after a view whose
                                    ' MasterSwitch is TRUE. Views removed before it do not use it
                                    ' up, so the separator goes to the first enabled view.
                                    Me.ImpactNavBarCreateGroup(GALLANEX_URN_VIEW & drCustomView.Item("Name"), CType(drCustomView.Item("DisplayName"), String), subPosition, Visible, True)
                                Else
                                    Me.ImpactNavBarCreateGroup(GALLANEX_URN_VIEW & drCustomView.Item("Name"), CType(drCustomView.Item("DisplayName"), String), subPosition, Visible, False)
                                End If
                                ' This flag is passed as the separator argument, not as
                                ' visibility, so only the first view listed gets the separator.
                                Visible = False
                            Else
                                Me.ImpactNavBarRemoveGroup(GALLANEX_URN_VIEW & drCustomView.Item("Name"))
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "CustomViewsViewsAdd1d")
                        End Try
                    Next
                    End If

                    ' The start group is wanted only when there are no custom views: the table
                    ' exists but is empty here, or it is absent in the final Else. When rows
                    ' exist, the group is removed.
                    If Me.odsSubEntities.Tables.Contains("CustomViews") Then
                        If Me.odsSubEntities.Tables("CustomViews").Rows.Count = 0 Then
                            Try
                                ' In TESTEngine mode the empty Case leaves the start group exactly
                                ' as it is, neither adding nor removing it.
                                Select Case Me.ApplicationMode
                                    Case GallanexEnumorators.ApplicationMode.TESTEngine
                                    Case Else
                                        ' Only the exact value "TRUE" removes the start group;
                                        ' any other value adds it. The comparison is
                                        ' case-sensitive.
                                        If Preferences.GetValue("HideWizardTab") = "TRUE" Then

                                            If Not Me.UltraExplorerBar Is Nothing Then
                                                If Me.UltraExplorerBar.Groups.Exists(ImpactforACT.GALLANEX_URN_VIEW_NEW) = True Then
                                                    Me.UltraExplorerBar.Groups.RemoveAt(Me.UltraExplorerBar.Groups.IndexOf(ImpactforACT.GALLANEX_URN_VIEW_NEW))
                                                End If
                                            End If

                                            ' Exit Select skips the creation code below, so with
                                            ' the wizard tab hidden the group is only removed,
                                            ' never re-added.
                                            Exit Select
                                        End If
                                        Dim groupNewView As New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
                                        groupNewView.Key = ImpactforACT.GALLANEX_URN_VIEW_NEW
                                        groupNewView.Text = "Impact - Start Here!"
                                        Dim NewCustomViewImage As Bitmap = Images.GetEmbeddedBitmap("Gallanex.UI.Impact.bmp")
                                        groupNewView.Settings.AppearancesSmall.ActiveAppearance.Image = NewCustomViewImage
                                        groupNewView.Settings.AppearancesSmall.HeaderAppearance.Image = NewCustomViewImage
                                        groupNewView.Settings.AppearancesLarge.HeaderAppearance.Image = NewCustomViewImage
                                        ' The Tag carries an ObjectNamed built from the same key
                                        ' and caption as the group.
                                        Dim objClass As New Gallanex.Common.Classes.Objects.ObjectNamed(groupNewView.Key, groupNewView.Text)
                                        groupNewView.Tag = objClass
                                        If Not Me.UltraExplorerBar Is Nothing Then
                                            ' The existence check keeps repeated updates from
                                            ' adding a second start group with the same key.
                                            If Me.UltraExplorerBar.Groups.Exists(groupNewView.Key) = False Then
                                                Me.UltraExplorerBar.Groups.Add(groupNewView)
                                            End If
                                        End If
                                End Select
                            Catch ex As Exception
                                LogError.Write(ex, "CustomViewsViewsAdd1e")
                            End Try
                        Else
                            Try
                                ' At least one custom view row exists, so the start group is
                                ' dropped if present.
                                Me.ImpactNavBarRemoveGroup(GALLANEX_URN_VIEW_NEW)
                            Catch ex As Exception
                                LogError.Write(ex, "CustomViewsViewsAdd1f")
                            End Try
                        End If
                    Else
                        ' Same start-group logic as the empty-table case, applied when
                        ' odsSubEntities has tables but none named CustomViews.
                        Try
                            Select Case Me.ApplicationMode
                                Case GallanexEnumorators.ApplicationMode.TESTEngine
                                Case Else

                                    If Preferences.GetValue("HideWizardTab") = "TRUE" Then
                                        If Me.UltraExplorerBar.Groups.Exists(ImpactforACT.GALLANEX_URN_VIEW_NEW) = True Then
                                            Me.UltraExplorerBar.Groups.RemoveAt(Me.UltraExplorerBar.Groups.IndexOf(ImpactforACT.GALLANEX_URN_VIEW_NEW))
                                        End If
                                        Exit Select
                                    End If
                                    Dim groupNewView As New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup
                                    groupNewView.Key = ImpactforACT.GALLANEX_URN_VIEW_NEW
                                    groupNewView.Text = "Impact - Start Here!"
                                    Dim NewCustomViewImage As Bitmap = Images.GetEmbeddedBitmap("Gallanex.UI.Impact.bmp")
                                    groupNewView.Settings.AppearancesSmall.ActiveAppearance.Image = NewCustomViewImage
                                    groupNewView.Settings.AppearancesSmall.HeaderAppearance.Image = NewCustomViewImage
                                    groupNewView.Settings.AppearancesLarge.HeaderAppearance.Image = NewCustomViewImage
                                    Dim objClass As New Gallanex.Common.Classes.Objects.ObjectNamed(groupNewView.Key, groupNewView.Text)
                                    groupNewView.Tag = objClass
                                    If Not Me.UltraExplorerBar Is Nothing Then
                                        If Me.UltraExplorerBar.Groups.Exists(groupNewView.Key) = False Then
                                            Me.UltraExplorerBar.Groups.Add(groupNewView)
                                        End If
                                    End If
                            End Select
                        Catch ex As Exception
                            LogError.Write(ex, "CustomViewsViewsAdd1f")
                        End Try
                    End If

                Catch ex As Exception
                    LogError.Write(ex, "CustomViewsViewsAdd1")
                End Try
            End If
        Catch ex As Exception
            LogError.Write(ex, "CustomViewsViewsAdd")
        End Try
    End Sub

    ' Create explorer bar groups
    Private Sub ImpactNavBarCreateGroup(ByVal ViewKey As String, _
    ByVal DisplayName As String, _
    ByVal Position As Integer, _
    ByVal HasSeperator As Boolean, _
    ByVal MakeVisible As Boolean)
        '*
        '* See if group exists
        '*
        Try
            ' The menu item is requested on every call, before the explorer bar is checked, even
            ' when the group already exists or the bar is Nothing. For display name Projects the
            ' caption is "Toolkit Projects List", the same pattern ImpactNavBarUpdate hides before
            ' re-adding.
            Gallanex.Common.Classes.ACTAPPFunctions.AddMenuItem(ViewKey, "Toolkit" & " " & DisplayName & " " & "List", AddressOf CustomViewsViewsMenu_Click, Me.HostApplication, Position, HasSeperator, Nothing)

            If Me.UltraExplorerBar Is Nothing = False Then
                ' A missing group is built from scratch. An existing one only has its icon
                ' refreshed and its visibility set, in the Else branch.
                If Me.UltraExplorerBar.Groups.Exists(ViewKey) = False Then
                    Dim exBarGroup As New UltraExplorerBarGroup
                    exBarGroup.Key = ViewKey
                    exBarGroup.Text = DisplayName

                    Dim navBarBitmap As Bitmap = Nothing
                    ' The whole upper-cased key is compared with the literals, so a case matches
                    ' only when ViewKey is exactly that word. Any other key gets the custom table
                    ' bitmap.
                    Select Case ViewKey.ToUpper
                        Case "NOTES"
                            navBarBitmap = Images.GetEmbeddedIcon("Act.Shared.Images.note.ico").ToBitmap()
                        Case "HISTORIES"
                            navBarBitmap = Images.GetEmbeddedIcon("Act.Shared.Images.record_history.ico").ToBitmap()

                        Case "CONTACT_CONTACT"
                            navBarBitmap = Images.GetEmbeddedIcon("Relationship.ico").ToBitmap()
                        Case Else
                            navBarBitmap = Images.GetEmbeddedBitmapTransparent("NavBarCustomTable.bmp")
                    End Select

                    'Icon Code duplicated in code to create Custom View Menu Items
                    Try
                        ' A file named after the display name in the shared preference folder
                        ' replaces the default icon. For example, display name Projects reads the
                        ' folder string followed directly by "Projects.jpg".
                        Dim navBarFileName As String = Preferences.PreferenceFolderShared + DisplayName + ".jpg"
                        ' Any failure while loading the file is swallowed by the empty Catch,
                        ' leaving the default bitmap in place.
                        If System.IO.File.Exists(navBarFileName) Then
                            Const asList As Boolean = True
                            If asList Then
                                ' Image.FromStream needs its stream for the image's lifetime, so
                                ' the image is copied into a new Bitmap. That lets the stream, and
                                ' the file, be closed as soon as the Using blocks end.
                                Using fs As New IO.FileStream(navBarFileName, IO.FileMode.Open, IO.FileAccess.Read)
                                    Using img As Image = Image.FromStream(fs)
                                        navBarBitmap = New Bitmap(img)
                                    End Using
                                End Using
                            Else
                                navBarBitmap = Images.CreateThumbNail(New Bitmap(navBarFileName), 32)
                                Dim g As Graphics = Graphics.FromImage(navBarBitmap)
                                g.DrawRectangle(New Pen(Brushes.DarkGray, 1), 0, 0, navBarBitmap.Width - 2, navBarBitmap.Height - 2) : g.Dispose()
                            End If
                        Else
                        End If
                    Catch
                    End Try

                    ' The same bitmap is set on the small active, small header and large header
                    ' appearances, so the icon is the same whichever display style the bar uses.
                    exBarGroup.Settings.AppearancesSmall.ActiveAppearance.Image = navBarBitmap
                    exBarGroup.Settings.AppearancesSmall.HeaderAppearance.Image = navBarBitmap
                    exBarGroup.Settings.AppearancesLarge.HeaderAppearance.Image = navBarBitmap
                    ' A group added hidden still stays in the collection, so later calls for the
                    ' same key take the update path and can show it.
                    exBarGroup.Visible = MakeVisible

                    Dim objClass As New Gallanex.Common.Classes.Objects.ObjectNamed(ViewKey, DisplayName)
                    exBarGroup.Tag = objClass

                    If MakeVisible Then exBarGroup.Visible = True

                    Me.UltraExplorerBar.Groups.Add(exBarGroup)
                Else
                    ' Unlike the new-group path, this read has no inner Catch. A file that cannot
                    ' be opened sends control to the outer handler, and the visibility line below
                    ' is skipped.
                    Dim navBarFileName As String = Preferences.PreferenceFolderShared + DisplayName + ".jpg"
                    If System.IO.File.Exists(navBarFileName) Then
                        Dim navBarBitmap As Bitmap = Nothing
                        Using fs As New IO.FileStream(navBarFileName, IO.FileMode.Open, IO.FileAccess.Read)
                            Using img As Image = Image.FromStream(fs)
                                navBarBitmap = New Bitmap(img)
                            End Using
                        End Using
                        Me.UltraExplorerBar.Groups(ViewKey).Settings.AppearancesSmall.ActiveAppearance.Image = navBarBitmap
                        Me.UltraExplorerBar.Groups(ViewKey).Settings.AppearancesSmall.HeaderAppearance.Image = navBarBitmap
                        Me.UltraExplorerBar.Groups(ViewKey).Settings.AppearancesLarge.HeaderAppearance.Image = navBarBitmap
                    End If
                    ' Visibility is applied whether or not an icon file exists, which is how a
                    ' previously hidden group is shown again.
                    Me.UltraExplorerBar.Groups.Item(ViewKey).Visible = MakeVisible
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "ToolkitNavBarCreateGroup")
        End Try
    End Sub

    Private Sub ImpactNavBarRemove()
        Try
            ' If tables exist but none is named CustomViews, the indexer returns Nothing and the
            ' resulting NullReferenceException is logged under ToolkitNavBarRemove.
            If Me.odsSubEntities.Tables.Count = 0 Then Exit Sub
            For Each drCustomView As DataRow In Me.odsSubEntities.Tables("CustomViews").Rows
                ' The key is built the same way as in ImpactNavBarUpdate, so it matches the menu
                ' item and group created there for this view.
                Dim strKey As String = GALLANEX_URN_VIEW & drCustomView.Item("Name")
                ACTAPPFunctions.RemoveMenuItem(strKey, Me.HostApplication)

                If Me.UltraExplorerBar Is Nothing = False Then
                    ' Groups are hidden rather than removed, so a later ImpactNavBarCreateGroup
                    ' finds them and takes its update path, restoring visibility from MakeVisible.
                    If Me.UltraExplorerBar.Groups.Exists(strKey) Then Me.UltraExplorerBar.Groups(strKey).Visible = False
                End If
            Next
        Catch ex As Exception
            LogError.Write(ex, "ToolkitNavBarRemove")
        End Try
    End Sub

    ' Remove explorer bar group
    Private Sub ImpactNavBarRemoveGroup(ByVal ViewName As String)
        Try

            ' A Nothing explorer bar or an absent key makes this call do nothing. Because the
            ' group is removed rather than hidden, the next ImpactNavBarCreateGroup for this key
            ' builds it again with a fresh icon and Tag.
            If Me.UltraExplorerBar Is Nothing = False Then
                If Me.UltraExplorerBar.Groups.Exists(ViewName) = True Then
                    Me.UltraExplorerBar.Groups.RemoveAt(Me.UltraExplorerBar.Groups.IndexOf(ViewName))
                End If
            End If
        Catch ex As Exception
            LogError.Write(ex, "ToolkitNavBarRemoveGroup")
        End Try
    End Sub
#End Region

End Class
