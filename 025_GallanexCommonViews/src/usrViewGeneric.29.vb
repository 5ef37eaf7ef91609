' Reloads the control's settings and applies them to its toolbars, panels, grid and filter combo.
' It first clears cached editor and manager objects. It then works out the workgroup folder and
' database name, from the live host session or from startup values when nobody is logged on, and
' builds PreferencesEntity from them; every later read and write in this method goes through that
' object. Each later stage reads stored keys, most of them prefixed by view mode and tab mode, and
' some stages write keys back, so the call changes stored preferences as well as the UI. Grid
' event handlers are attached last, after the rest of the state has been applied.
Imports System.IO
Imports System.ComponentModel
Imports Gallanex.Common

Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.ToolkitGeneric.RecordFilter
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData



Imports Act.Framework
Imports Act.UI

Imports Act.Shared.Licensing
Imports Act.Shared.Toolkit
Imports Act.Framework.Documents
Imports Act.UI.Core


Imports Janus.Windows.Common
Imports Janus.Windows.GridEX

Imports Microsoft.Win32

Imports Gallanex.Common.Utilities.Dates
Imports System.Runtime.InteropServices


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs in stages, each with its own Try, so a failing stage is logged and the later ones still
    ''' run. The exception is the large Try that begins below, which covers everything from the
    ''' toolbar setup to the end of the method.
    ''' </summary>
    Public Sub LoadPreferences()
        Try
            ' Drops the cached sub-entity edit form and the three entity managers, so none of them
            ' carries over into the context being loaded now.
            frmSubEntityItemEditGallanex = Nothing
            _EntityManagerProject = Nothing
            _EntityManagerExtended = Nothing
            _EntityManagerRelation = Nothing

            ' Empties the New menu's command list before the reload.
            mnuEntityNew.Commands.Clear()

            ' VB strings have no escape sequences, so the doubled backslash is kept literally in
            ' the path; Windows path handling treats it as one separator.
            Dim SupplementalFolder As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\\Gallanex Impact V5\Gallanex.UI.Toolkit\"
            ' With no session, the folder and database fall back to the Startup values captured
            ' earlier; once logged on, they come from the host framework's supplemental file
            ' manager and current database.
            If HostFramework.IsLoggedOn = False Then
                CurrentWorkGroupFolder = StartupWorkGroupFolder
                CurrentDatabaseName = StartupCurrentDatabaseName
            Else
                CurrentWorkGroupFolder = HostFramework.SupplementalFileManager.Workgroup.Path.ToString
                CurrentDatabaseName = HostFramework.CurrentDatabase

            End If


            ' Built from the supplemental folder, workgroup folder, database, entity name, shared
            ' preferences and unique folder name. If this constructor throws,
            ' SetDefaultPreferences is skipped, and later stages either read a PreferencesEntity
            ' left from an earlier call or fail and log in their own Catch.
            PreferencesEntity = New Classes.Preferences_View(SupplementalFolder,
            CurrentWorkGroupFolder, CurrentDatabaseName, EntityName,
            Preferences.SharedPreferences, UniquePreferenceFolderName)


            SetDefaultPreferences()
        Catch ex As Exception
            ' The failure is only logged; execution continues with the virtual-mode read below.
            LogError.Write(ex, "usrGridExControl:PreferencesEntity")
        End Try

        ' Expects an integer under a key such as "Entity.Activities.VirtualMode.Preference". A
        ' missing entity or a non-numeric value is logged, and the switch keeps its earlier value.
        Try
            VirtualModePreferenceSwitch = CInt(PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & "." & "VirtualMode.Preference"))
        Catch ex As Exception
            LogError.Write(ex, "usrGridExControl:LoadPreferences:VirtualMode " & EntityName)
        End Try


        ' This Try spans the rest of the method. An exception outside its inner Try blocks ends
        ' the whole reload at the final Catch and skips every step after it, GridEXAddHandlers
        ' included. Such blocks include the toolbar setup, column drop-down, grid layout and the
        ' date and picklist loaders.
        Try

            ' In ACT toolbar mode, only the two toolbars' visibility changes; none of the V5 menu
            ' items are touched on this branch.
            If ACTToolbarMode = True Then
                uiToolbarACT.Visible = True
                uiToolbarV5.Visible = False

            Else
                uiToolbarACT.Visible = False
                uiToolbarV5.Visible = True

                ' The V5 toolbar stays visible only when the stored value equals "TRUE". Any other
                ' value, including an empty one, reaches the Else below and hides it.
                If PreferencesEntity.GetValue("Toolbar.Visible") = "TRUE" Then

                    uiToolbarV5.Visible = True

                    ' The Details case reads the shared Preferences object rather than
                    ' PreferencesEntity, so its edit-mode setting applies across entities.
                    Select Case Me.EntityViewMode
                        Case EntityViewMode.Details
                            ' With "DETAILS", the view-switch, navigation and import items are
                            ' shown and the grid's record navigator is turned on. Otherwise the
                            ' same items are hidden, but RecordNavigator is not reset and keeps
                            ' its previous value.
                            If Preferences.GetValue("SubEntity.DetailsView.EditMode") = "DETAILS" Then

                                mnuViewDetails1.Visible = Janus.Windows.UI.InheritableBoolean.True
                                mnuViewBoth1.Visible = Janus.Windows.UI.InheritableBoolean.True
                                mnuViewList1.Visible = Janus.Windows.UI.InheritableBoolean.True
                                mnuNavFirst1.Visible = Janus.Windows.UI.InheritableBoolean.True
                                mnuNavBack1.Visible = Janus.Windows.UI.InheritableBoolean.True
                                mnuNavPositiontext1.Visible = Janus.Windows.UI.InheritableBoolean.True
                                mnuNavNext1.Visible = Janus.Windows.UI.InheritableBoolean.True
                                mnuNavLast1.Visible = Janus.Windows.UI.InheritableBoolean.True
                                Separator9.Visible = Janus.Windows.UI.InheritableBoolean.True
                                mnuImport.Visible = Janus.Windows.UI.InheritableBoolean.True
                                mnuImport1.Visible = Janus.Windows.UI.InheritableBoolean.True
                                usrGridExGeneric.GridEX.RecordNavigator = True
                            Else
                                mnuViewDetails1.Visible = Janus.Windows.UI.InheritableBoolean.False
                                mnuViewBoth1.Visible = Janus.Windows.UI.InheritableBoolean.False
                                mnuViewList1.Visible = Janus.Windows.UI.InheritableBoolean.False
                                mnuNavFirst1.Visible = Janus.Windows.UI.InheritableBoolean.False
                                mnuNavBack1.Visible = Janus.Windows.UI.InheritableBoolean.False
                                mnuNavPositiontext1.Visible = Janus.Windows.UI.InheritableBoolean.False
                                mnuNavNext1.Visible = Janus.Windows.UI.InheritableBoolean.False
                                mnuNavLast1.Visible = Janus.Windows.UI.InheritableBoolean.False
                                Separator9.Visible = Janus.Windows.UI.InheritableBoolean.False
                                mnuImport.Visible = Janus.Windows.UI.InheritableBoolean.False
                                mnuImport1.Visible = Janus.Windows.UI.InheritableBoolean.False

                            End If

                            ' Attach is shown only when the host table is Activities and the tab
                            ' is not the Activities tab; every other combination hides it.
                            If Me.HostTableName = ACTTableName.Activities Then

                                If EntityTabMode = EntityTabMode.Activities Then
                                    mnu_attach.Visible = Janus.Windows.UI.InheritableBoolean.False
                                Else
                                    mnu_attach.Visible = Janus.Windows.UI.InheritableBoolean.True
                                End If

                            Else
                                mnu_attach.Visible = Janus.Windows.UI.InheritableBoolean.False

                            End If

                        ' For every other view mode, the view-switch buttons are hidden for
                        ' Contacts, Companies and Groups hosts and shown for all other hosts.
                        ' Navigation is always shown, while import and attach are always hidden.
                        Case Else

                            If (HostTableName = ACTTableName.Contacts) _
                         Or (HostTableName = ACTTableName.Companies) _
                         Or (HostTableName = ACTTableName.Groups) Then


                                mnuViewDetails1.Visible = Janus.Windows.UI.InheritableBoolean.False
                                mnuViewBoth1.Visible = Janus.Windows.UI.InheritableBoolean.False
                                mnuViewList1.Visible = Janus.Windows.UI.InheritableBoolean.False
                            Else
                                mnuViewDetails1.Visible = Janus.Windows.UI.InheritableBoolean.True
                                mnuViewBoth1.Visible = Janus.Windows.UI.InheritableBoolean.True
                                mnuViewList1.Visible = Janus.Windows.UI.InheritableBoolean.True

                            End If


                            mnuNavFirst1.Visible = Janus.Windows.UI.InheritableBoolean.True
                            mnuNavBack1.Visible = Janus.Windows.UI.InheritableBoolean.True
                            mnuNavPositiontext1.Visible = Janus.Windows.UI.InheritableBoolean.True
                            mnuNavNext1.Visible = Janus.Windows.UI.InheritableBoolean.True
                            mnuNavLast1.Visible = Janus.Windows.UI.InheritableBoolean.True
                            Separator9.Visible = Janus.Windows.UI.InheritableBoolean.True
                            mnuImport.Visible = Janus.Windows.UI.InheritableBoolean.False
                            mnuImport1.Visible = Janus.Windows.UI.InheritableBoolean.False
                            mnu_attach.Visible = Janus.Windows.UI.InheritableBoolean.False

                    End Select
                Else
                    uiToolbarV5.Visible = False

                End If


            End If


            ' The column drop-down and the grid layout load after the toolbar setup and before the
            ' component style is applied; a failure here ends the reload.
            LoadColumnDropDown()

            LayoutLoadGridEx()

            Try

                ' Forces a single-component layout and stores the matching
                ' List/Chart/Pivot.Visible flags, which are the same keys the Entity and
                ' Search_AdvancedDialog branches read below. Example: with view mode Entity, tab
                ' mode Activities and ChartOnly, "Entity.Activities.List.Visible" becomes "FALSE"
                ' and "Chart.Visible" becomes "TRUE", so the Entity branch then calls
                ' ShowList(False), ShowPivot(False) and ShowChart(True).
                Select Case Me.ComponentStyle
                    Case ComponentStyle.ListOnly


                        ShowFilterPanels(False)
                        ShowToolbar(False)
                        ShowChart(False)
                        ShowPivot(False)
                        GridExVisible(True)

                        ' Collapsing Panel1 leaves only Panel2 of the split container on screen;
                        ' the grid's find panel is also switched off.
                        Me.SplitContainerGrid.Panel1Collapsed = True
                        Me.usrGridExGeneric.uiPanelFindVisibleMode = False

                        Me.pnlSliderStyle.Visible = True

                        PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "List.Visible", "TRUE")
                        PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "Chart.Visible", "FALSE")
                        PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "Pivot.Visible", "FALSE")


                    Case ComponentStyle.ChartOnly
                        ShowFilterPanels(False)
                        ShowToolbar(False)
                        ShowChart(True)
                        ShowPivot(False)
                        GridExVisible(False)

                        ' When the chart panel sits inside a panel group, the group is docked to
                        ' fill, so the chart takes the whole area; a standalone panel is docked to
                        ' fill directly.
                        If uiPanelChart.ParentGroup IsNot Nothing Then
                            Me.uiPanelChart.ParentGroup.DockStyle = Janus.Windows.UI.Dock.PanelDockStyle.Fill
                        Else
                            Me.uiPanelChart.DockStyle = Janus.Windows.UI.Dock.PanelDockStyle.Fill
                        End If

                        Me.pnlSliderStyle.Visible = True


                        PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "List.Visible", "FALSE")
                        PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "Chart.Visible", "TRUE")
                        PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "Pivot.Visible", "FALSE")

                    Case ComponentStyle.PivotOnly
                        ShowFilterPanels(False)
                        ShowToolbar(False)
                        ShowChart(False)
                        ShowPivot(True)
                        GridExVisible(False)

                        ' Same rule as for the chart: dock the parent group if there is one,
                        ' otherwise the pivot panel itself.
                        If uiPanelPivot.ParentGroup IsNot Nothing Then
                            Me.uiPanelPivot.ParentGroup.DockStyle = Janus.Windows.UI.Dock.PanelDockStyle.Fill
                        Else
                            Me.uiPanelPivot.DockStyle = Janus.Windows.UI.Dock.PanelDockStyle.Fill
                        End If
                        Me.pnlSliderStyle.Visible = True


                        PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "List.Visible", "FALSE")
                        PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "Chart.Visible", "FALSE")
                        PreferencesEntity.SetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "Pivot.Visible", "TRUE")
                    ' None leaves both the layout and the stored visibility flags as they are.
                    Case ComponentStyle.None


                End Select

                ' Print, Edit, Search and Search_Advanced_Define make no changes in this block.
                Select Case Me.EntityViewMode
                    Case Is = EntityViewMode.Print
                    Case Is = EntityViewMode.Edit
                    Case Is = EntityViewMode.Search

                    Case Is = EntityViewMode.Entity
                        ' The Entity view closes every filter side panel before the stored
                        ' visibility flags are applied.
                        uiPanelDates.Closed = True
                        uiPanelUsers.Closed = True
                        uiPanelCustom1.Closed = True
                        uiPanelCustom2.Closed = True
                        uiPanelQuery.Closed = True
                        uiPanelColorRules.Closed = True

                        ' List, pivot and chart default to shown: only the exact value "FALSE"
                        ' hides one, so a missing or empty key gives True. IIf returns Object,
                        ' which is why CBool wraps it.
                        ShowList(CBool(IIf(PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "List.Visible") = "FALSE", False, True)))
                        ShowPivot(CBool(IIf(PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "Pivot.Visible") = "FALSE", False, True)))
                        ShowChart(CBool(IIf(PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "Chart.Visible") = "FALSE", False, True)))

                        ' The filter row is opt-in, the reverse of the flags above: only "TRUE"
                        ' turns it on.
                        If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "Show.FilterRow") = "TRUE" Then
                            FilterRowUpdateUI(FilterMode.On)
                        Else
                            FilterRowUpdateUI(FilterMode.None)
                        End If

                        ' Locking stops panel drag and drop and sets both captions hidden. The two
                        ' caption checks that follow then overwrite the captions, so only the
                        ' Chart.Caption and Pivot.Caption keys decide the final caption state.
                        If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "Panels.Filter.Locked") = "TRUE" Then
                            UIPanelManager1.AllowPanelDrag = False
                            UIPanelManager1.AllowPanelDrop = False
                            uiPanelPivot.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
                            uiPanelChart.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False

                        Else

                            UIPanelManager1.AllowPanelDrag = True
                            UIPanelManager1.AllowPanelDrop = True
                            uiPanelPivot.CaptionVisible = Janus.Windows.UI.InheritableBoolean.True
                            uiPanelChart.CaptionVisible = Janus.Windows.UI.InheritableBoolean.True
                        End If
                        If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "Panels.Chart.Caption") = "TRUE" Then
                            uiPanelChart.CaptionVisible = Janus.Windows.UI.InheritableBoolean.True
                        Else
                            uiPanelChart.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
                        End If
                        If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "Panels.Pivot.Caption") = "TRUE" Then
                            uiPanelPivot.CaptionVisible = Janus.Windows.UI.InheritableBoolean.True
                        Else
                            uiPanelPivot.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
                        End If


                    Case Is = EntityViewMode.Search_Advanced

                        ' Saved panel layouts load only when no SafeMode.txt exists in the
                        ' application data folder; the file's presence alone matters. The layout
                        ' file name is chosen by entity name, view mode and tab mode.
                        Dim safeModePath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\\Gallanex Impact V5\\SafeMode.txt"
                        If File.Exists(safeModePath) = False Then
                            GridEx.PanelFunctions.PanelLoadLayouts(Preferences.PanelLayoutsFileName(EntityName, EntityViewMode, EntityTabMode), UIPanelManager1)
                        End If

                        ' Advanced search auto-hides the filter panels and hides the view,
                        ' navigation, save and import buttons. It also widens the layout drop-down
                        ' to 150 and turns the find panel off by passing "FALSE".
                        AutoHideFilterPanels(True)
                        mnuViewDetails1.Visible = InheritableBoolean.False
                        mnuViewBoth1.Visible = InheritableBoolean.False
                        mnuViewList1.Visible = InheritableBoolean.False
                        mnuNavFirst1.Visible = InheritableBoolean.False
                        mnuNavBack1.Visible = InheritableBoolean.False
                        mnuNavNext1.Visible = InheritableBoolean.False
                        mnuNavLast1.Visible = InheritableBoolean.False
                        mnuEntitySave1.Visible = InheritableBoolean.False
                        mnuImport1.Visible = InheritableBoolean.False

                        mnuLayoutDropDown1.ControlWidth = 150
                        TogglePanelFind("FALSE")

                    Case Is = EntityViewMode.Search_AdvancedDialog

                        ' The dialog variant shows the filter panels instead of auto-hiding them,
                        ' and loads layouts under the same SafeMode rule.
                        ShowFilterPanels(True)
                        Dim safeModePath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\\Gallanex Impact V5\\SafeMode.txt"
                        If File.Exists(safeModePath) = False Then
                            GridEx.PanelFunctions.PanelLoadLayouts(Preferences.PanelLayoutsFileName(EntityName, EntityViewMode, EntityTabMode), UIPanelManager1)
                        End If

                        ' The query panel is made visible only for Files, Contacts, Companies and
                        ' Groups hosts; for every other host it is closed.
                        If (HostTableName = ACTTableName.Files) _
                        Or (HostTableName = ACTTableName.Contacts) _
                        Or (HostTableName = ACTTableName.Companies) _
                        Or (HostTableName = ACTTableName.Groups) Then


                            uiPanelQuery.Visible = True
                        Else

                            uiPanelQuery.Closed = True
                        End If
                        ' Toolbar customization and the quick-customize menu are enabled only when
                        ' a user is logged on and their role equals Administrator or Manager. Any
                        ' other role, or no session, turns all four settings off.
                        If HostFramework.IsLoggedOn = True Then
                            If HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord()).Role.Equals(HostFramework.Roles.Role_Administrator) = True _
                Or HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord()).Role.Equals(HostFramework.Roles.Role_Manager) = True Then

                                uiToolbarV5.AllowCustomize = Janus.Windows.UI.InheritableBoolean.True
                                uiToolbarV5.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.True
                                uiToolbarV5.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.True
                                UiCommandManager1.ShowQuickCustomizeMenu = True

                            Else
                                uiToolbarV5.AllowCustomize = Janus.Windows.UI.InheritableBoolean.False
                                uiToolbarV5.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.False
                                uiToolbarV5.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.False
                                UiCommandManager1.ShowQuickCustomizeMenu = False
                            End If

                        Else
                            uiToolbarV5.AllowCustomize = Janus.Windows.UI.InheritableBoolean.False
                            uiToolbarV5.ShowCustomizeButton = Janus.Windows.UI.InheritableBoolean.False
                            uiToolbarV5.ShowAddRemoveButton = Janus.Windows.UI.InheritableBoolean.False
                            UiCommandManager1.ShowQuickCustomizeMenu = False


                        End If


                        ' "Show Query" is a plain key with no view or tab prefix, and it is
                        ' opt-in: only "TRUE" shows the query. The three visibility calls after it
                        ' use the same default-shown rule as the Entity branch.
                        ShowQuery(CBool(IIf(PreferencesEntity.GetValue("Show Query") = "TRUE", True, False)))
                        ShowList(CBool(IIf(PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "List.Visible") = "FALSE", False, True)))
                        ShowPivot(CBool(IIf(PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "Pivot.Visible") = "FALSE", False, True)))
                        ShowChart(CBool(IIf(PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "Chart.Visible") = "FALSE", False, True)))

                        If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "Show.FilterRow") = "TRUE" Then
                            FilterRowUpdateUI(FilterMode.On)
                        Else
                            FilterRowUpdateUI(FilterMode.None)
                        End If

                        If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "Panels.Filter.Locked") = "TRUE" Then
                            UIPanelManager1.AllowPanelDrag = False
                            UIPanelManager1.AllowPanelDrop = False
                            uiPanelPivot.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
                            uiPanelChart.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False

                        Else

                            UIPanelManager1.AllowPanelDrag = True
                            UIPanelManager1.AllowPanelDrop = True
                            uiPanelPivot.CaptionVisible = Janus.Windows.UI.InheritableBoolean.True
                            uiPanelChart.CaptionVisible = Janus.Windows.UI.InheritableBoolean.True
                        End If


                        If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "Panels.Chart.Caption") = "TRUE" Then
                            uiPanelChart.CaptionVisible = Janus.Windows.UI.InheritableBoolean.True
                        Else
                            uiPanelChart.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
                        End If

                        If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & "." & "Panels.Pivot.Caption") = "TRUE" Then
                            uiPanelPivot.CaptionVisible = Janus.Windows.UI.InheritableBoolean.True
                        Else
                            uiPanelPivot.CaptionVisible = Janus.Windows.UI.InheritableBoolean.False
                        End If


                        Try


                            ' The splitter keys are not prefixed by view or tab mode. Only
                            ' "Horizontal" gives a horizontal split; any other value, empty
                            ' included, gives vertical.
                            If PreferencesEntity.GetValue("Splitter.Orientation") = "Horizontal" Then
                                SplitContainerSetOrientation(Orientation.Horizontal)
                            Else
                                SplitContainerSetOrientation(Orientation.Vertical)
                            End If

                            ' The size is applied only when a value is stored, so "250" leads to
                            ' SplitContainerSetSize(250). A non-numeric value throws in CInt and
                            ' is silently swallowed, leaving the current size.
                            If PreferencesEntity.GetValue("Splitter.Distance") <> String.Empty Then

                                Dim dividerValue As Integer = 0
                                Try
                                    dividerValue = CInt(PreferencesEntity.GetValue("Splitter.Distance"))
                                    SplitContainerSetSize(dividerValue)
                                Catch ex As Exception

                                End Try
                            End If


                            If EntityViewMode = EntityViewMode.Search Then
                                SplitContainerGrid.Panel2Collapsed = False
                                SplitContainerGrid.Panel1Collapsed = True
                            Else

                                ' Splitter.ViewMode goes through CInt, so an empty or non-numeric
                                ' value throws and is logged by the Catch below. The orientation
                                ' and size already applied stay in place.
                                SplitContainerSetViewMode(CInt(PreferencesEntity.GetValue("Splitter.ViewMode")), False)
                            End If

                        Catch ex As Exception
                            LogError.Write(ex, "usrGridExControl:LoadPreferences:splitter " & EntityName)
                        End Try


                        ' Only for ACT hosts on Groups, Contacts, Companies or Files, this hides
                        ' the view-switch, navigation and separator commands. It looks them up by
                        ' key in the toolbar's Commands collection rather than through the fields
                        ' used above.
                        If Me.HostApplicationType = GallanexEnumorators.HostApplicationType.ACT Then
                            Select Case Me.HostTableName
                                Case ACTTableName.Groups, ACTTableName.Contacts, ACTTableName.Companies, ACTTableName.Files
                                    uiToolbarV5.Commands("mnuViewDetails").Visible = Janus.Windows.UI.InheritableBoolean.False
                                    uiToolbarV5.Commands("mnuViewBoth").Visible = Janus.Windows.UI.InheritableBoolean.False
                                    uiToolbarV5.Commands("mnuViewList").Visible = Janus.Windows.UI.InheritableBoolean.False
                                    uiToolbarV5.Commands("mnuNavFirst").Visible = Janus.Windows.UI.InheritableBoolean.False
                                    uiToolbarV5.Commands("mnuNavBack").Visible = Janus.Windows.UI.InheritableBoolean.False
                                    uiToolbarV5.Commands("mnuNavPositiontext").Visible = Janus.Windows.UI.InheritableBoolean.False
                                    uiToolbarV5.Commands("mnuNavNext").Visible = Janus.Windows.UI.InheritableBoolean.False
                                    uiToolbarV5.Commands("mnuNavLast").Visible = Janus.Windows.UI.InheritableBoolean.False
                                    uiToolbarV5.Commands("Separator").Visible = Janus.Windows.UI.InheritableBoolean.False
                                Case Else

                            End Select
                        End If

                    Case Is = EntityViewMode.Search_Advanced_Define

                    ' Search_Run hides the V5 toolbar, forces the filter row on and hides the
                    ' total row. It also stores PanelFind as "FALSE" before hiding the find panel,
                    ' so the hidden state is persisted.
                    Case Is = EntityViewMode.Search_Run
                        uiToolbarV5.Visible = False
                        FilterRowUpdateUI(FilterMode.On)
                        usrGridExGeneric.GridEX.TotalRow = InheritableBoolean.False
                        PreferencesEntity.SetValue("PanelFind", "FALSE")
                        usrGridExGeneric.uiPanelFindVisibleMode = False

                End Select

            Catch ex As Exception
                ' A failure in the style or view-mode blocks is logged here, and the filter combo
                ' setup below still runs.
                LogError.Write(ex, "usrEntityGridEx:New:LoadPreferences")
            End Try

            Try


                ' The handler is detached so that clearing the items and setting SelectedIndex
                ' during the rebuild do not run it; it is attached again once the selection is
                ' restored.
                RemoveHandler cboFilterRecordManager.SelectedIndexChanged, AddressOf cboFilterRecordManager_SelectedIndexChanged


                cboFilterRecordManager.Items.Clear()
                cboFilterRecordManager.DisplayMember = "Name"
                cboFilterRecordManager.ValueMember = "Value"
                ' Each entry pairs a value with a display name: 0 is Select All, 1 is Select None,
                ' and each team follows with its ID as the value.
                cboFilterRecordManager.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(0, "Select All"))
                cboFilterRecordManager.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(1, "Select None"))


                If HostFramework.IsLoggedOn = True Then
                    ' Team entries are added only when a user is logged on and the product tier is
                    ' not Basic.
                    If HostFramework.LicenseManager.ProductTier <> ProductTier.Basic Then
                        For Each team As Act.Framework.Teams.Team In HostFramework.Teams.Teams
                            cboFilterRecordManager.Items.Add(New Gallanex.Common.Utilities.Objects.ObjectNamed(team.ID, "Team: " & team.Name))
                        Next
                    End If
                End If

                ' The stored selection is compared with each item's Value as text, upper-cased on
                ' both sides. Index 0 is selected first, so Select All stays chosen when nothing
                ' matches; a stored "1" selects Select None.
                Dim selectedItem As String = PreferencesEntity.GetValue(EntityName & ".Filter.CurrentAvailableUserField")
                cboFilterRecordManager.SelectedIndex = 0


                For Each item As Gallanex.Common.Utilities.Objects.ObjectNamed In cboFilterRecordManager.Items
                    Dim val As String = item.Value.ToString
                    If val.ToString.ToUpper = selectedItem.ToUpper Then
                        cboFilterRecordManager.SelectedItem = item
                        Exit For
                    End If
                Next

                AddHandler cboFilterRecordManager.SelectedIndexChanged, AddressOf cboFilterRecordManager_SelectedIndexChanged

            Catch ex As Exception
                LogError.Write(ex, "LoadPreferences:cboFilterRecordManager")
            End Try

            ' These loaders run outside any inner Try, so an exception from one of them skips the
            ' steps after it.
            LoadPreferencesDateFields()
            LoadPreferencesCustomPickList_1()
            LoadPreferencesCustomPickList_2()
            UpdatePanelFind()


            Try

                ' Activity types are loaded only for an Activities host: one XML file supplies the
                ' edit-form types and another the project types.
                If Me.HostTableName = ACTTableName.Activities Then


                    odsTypesEditForms = Classes.Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesEditForm, False)
                    odsTypesProjects = Classes.Activities.LoadActivityTypesFromXML(HostFramework, Preferences.xmlFileNameCalendarTypesProjects, False)

                End If

            Catch ex As Exception
                LogError.Write(ex, "usrGridExControl:LoadPreferences:xmlFileNameCalendarTypesEditForm " & EntityName)
            End Try
            ' Touch scrolling is read from the shared Preferences object, and only "TRUE" enables
            ' it.
            If Preferences.GetValue("Windows8.TouchScroll") = "TRUE" Then
                IsWindowsTouchScroll = True
            Else
                IsWindowsTouchScroll = False
            End If
            ' Grid handlers are attached only after all the preference state above has been
            ' applied. An uncaught failure in any earlier stage of the large Try skips this call.
            GridEXAddHandlers()

        Catch ex As Exception
            ' The log tag carries EntityName, which identifies the entity whose reload stopped.
            LogError.Write(ex, "usrGridExControl:LoadPreferences: " & EntityName)
        End Try
    End Sub

End Class
