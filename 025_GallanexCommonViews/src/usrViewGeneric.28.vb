' Saves and restores the view preferences of a grid-based user control. SavePreferences writes
' several things: the toolbar layout, the optional chart and pivot layouts, the panel layouts, the
' tag-mode flag, the grid layout and the splitter state. Two loader methods hand the control the
' preference objects it writes into. LoadPreferencesNetwork supplies the object that builds layout
' file paths, and LoadPreferences supplies the per-view key/value store. Both must run before
' saving or defaulting. SetDefaultPreferences fills that store with starting values, keyed by view
' mode and tab mode, or by entity name for table-specific filter settings.
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI
Imports Janus.Windows.UI.CommandBars

Imports Act.Framework
Imports Act.UI
Imports Act.Framework.Components.Datagrid

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Forms
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.WebService

Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid

Partial Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Returns True when nobody is logged on, in which case nothing is written. It also returns
    ''' True when every save step completes. If any step throws, the rest are skipped, the error is
    ''' logged and False is returned, so earlier steps may already have been written.
    ''' </summary>
    Friend Function SavePreferences() As Boolean

        If Not HostFramework.IsLoggedOn Then Return True

        Try
            ' The toolbar layout is written only for the administrator or manager role, so toolbar
            ' changes made by other users are not persisted.
            If (HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord).Role.Equals(HostFramework.Roles.Role_Administrator) Or HostFramework.Users.GetUser(HostFramework.Contacts.GetMyRecord).Role.Equals(HostFramework.Roles.Role_Manager)) Then
                GridEx.ToolbarFunctions.ToolbarSaveLayout(ToolbarFileName, UiCommandManager1)
            End If

            ' The chart and pivot components are optional and are saved only if they exist. Their
            ' file paths come from the object passed to LoadPreferencesNetwork, combined with the
            ' entity name.
            If Not usrChartGeneric Is Nothing Then

                usrChartGeneric.SaveLayout(Me.Preferences.CurrentChartLayoutFile(HostFramework, EntityName))
            End If

            If Not usrPivotGeneric Is Nothing Then
                usrPivotGeneric.SaveLayout(Me.Preferences.CurrentPivotLayoutFile(HostFramework, EntityName))
            End If

            ' The panel layout file name combines entity, view mode and tab mode, so each
            ' combination keeps its own panel arrangement.
            GridEx.PanelFunctions.PanelSaveLayouts(Preferences.PanelLayoutsFileName(EntityName, EntityViewMode, EntityTabMode), UIPanelManager1)

            ' Booleans go into the store as the text "TRUE" or "FALSE", the same convention
            ' SetDefaultPreferences uses.
            If uiPanelTagMode.Visible Then 'TAG VIEW MODE
                PreferencesEntity.SetValue("PanelTagMode", "TRUE")
            Else
                PreferencesEntity.SetValue("PanelTagMode", "FALSE")
            End If

            LayoutSaveGridEx()

            ' The splitter's view mode, orientation and distance are stored together so the split
            ' layout can be rebuilt. Orientation is stored as the text "Horizontal" or "Vertical".
            PreferencesEntity.SetValue("Splitter.ViewMode", SplitContainerGetViewMode())

            If SplitContainerGrid.Orientation = System.Windows.Forms.Orientation.Horizontal Then
                PreferencesEntity.SetValue("Splitter.Orientation", "Horizontal")
            Else
                PreferencesEntity.SetValue("Splitter.Orientation", "Vertical")
            End If
            PreferencesEntity.SetValue("Splitter.Distance", SplitContainerGrid.SplitterDistance)

            Return True

        Catch ex As Exception
            ' Every failure above lands here. The entity name is logged so the failing view can be
            ' identified, and execution falls through to Return False.
            LogError.Write(ex, "usrGridExControl:SavePreferences: " & EntityName)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Stores the object SavePreferences uses to build chart, pivot and panel layout file names. It
    ''' must be set before SavePreferences runs. If it is Nothing then, the first member access
    ''' throws and the save is logged as failed.
    ''' </summary>
    Public Sub LoadPreferencesNetwork(ByVal Preferences As Gallanex.Common.Classes.Preferences_Impact)
        Try
            Me.Preferences = Preferences
        Catch ex As Exception
            LogError.Write(ex, "LoadNetworkPreferences")
        End Try
    End Sub


    ''' <summary>
    ''' Stores the key/value store that SavePreferences and SetDefaultPreferences read and write. If
    ''' it is Nothing when they run, their first GetValue or SetValue throws, and their own handlers
    ''' log it.
    ''' </summary>
    Public Sub LoadPreferences(ByVal PreferencesEntity As Gallanex.Common.Classes.Preferences_View)
        Try
            Me.PreferencesEntity = PreferencesEntity
        Catch ex As Exception
            LogError.Write(ex, "PreferencesEntity")
        End Try
    End Sub

    ''' <summary>
    ''' Writes a value only where the current value is an empty string, so values the user already
    ''' has are kept and repeated calls change nothing. Most keys are prefixed with view mode and
    ''' tab mode. For example, with view mode text V and tab mode text T, the list visibility key is
    ''' "V.T.List.Visible", and each mode pair gets its own defaults.
    ''' </summary>
    Private Sub SetDefaultPreferences()

        Try


            ' By default the filter panel starts locked, and the chart and pivot panel captions
            ' are off.
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Panels.Filter.Locked") = String.Empty Then
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Panels.Filter.Locked", "TRUE")
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Panels.Chart.Caption") = String.Empty Then
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Panels.Chart.Caption", "FALSE")
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Panels.Pivot.Caption") = String.Empty Then
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Panels.Pivot.Caption", "FALSE")
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Component.Toolbar.Visible") = String.Empty Then
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Component.Toolbar.Visible", "TRUE")
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Pivot.Component.Toolbar.Visible") = String.Empty Then
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Pivot.Component.Toolbar.Visible", "TRUE")
            End If

            ' The list is visible by default, while pivot and chart start hidden. Completed items
            ' start hidden and private ones shown.
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".List.Visible") = String.Empty Then
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".List.Visible", "TRUE")
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Pivot.Visible") = String.Empty Then
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Pivot.Visible", "FALSE")
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Visible") = String.Empty Then
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Chart.Visible", "FALSE")
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Completed") = String.Empty Then
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Completed", "FALSE")
            End If

            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Private") = String.Empty Then
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.Private", "TRUE")
            End If


            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.OneRowPerRecord") = String.Empty Then
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.OneRowPerRecord", "TRUE")
            End If


            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.FilterRow") = String.Empty Then
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.FilterRow", "FALSE")
            End If

            ' The virtual mode preference starts as the text "0".
            If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".VirtualMode.Preference") = String.Empty Then
                PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".VirtualMode.Preference", "0")
            End If

            ' Table-specific filter keys are prefixed only with the entity name, so they are
            ' shared by all view and tab modes of that entity. For activities, both custom filter
            ' slots get a picklist and a display name.
            If HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Activities Then

                If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom1Picklist") = String.Empty Then
                    PreferencesEntity.SetValue(EntityName & ".Filter.CurrentCustom1Picklist", "ACTIVITY ACTIVITY_TYPE")
                End If

                If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom1FieldName") = String.Empty Then
                    PreferencesEntity.SetValue(EntityName & ".Filter.CurrentCustom1FieldName", "Activity Types")
                End If

                If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom2Picklist") = String.Empty Then
                    PreferencesEntity.SetValue(EntityName & ".Filter.CurrentCustom2Picklist", "ACTIVITY PRIORITY")
                End If

                If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom2FieldName") = String.Empty Then
                    PreferencesEntity.SetValue(EntityName & ".Filter.CurrentCustom2FieldName", "Activity Priorities")
                End If

            End If

            ' Only company views get a default for showing the child tree, and it is on.
            If HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Companies Then

                If PreferencesEntity.GetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.ChildTree") = String.Empty Then
                    PreferencesEntity.SetValue(EntityViewMode.ToString & "." & EntityTabMode.ToString & ".Show.ChildTree", "TRUE")
                End If

            End If


            ' For opportunities only the first custom filter slot is defaulted, to the stage
            ' picklist.
            If HostTableName = Gallanex.Common.Classes.ACTData.ACTTableName.Opportunities Then

                If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom1Picklist") = String.Empty Then
                    PreferencesEntity.SetValue(EntityName & ".Filter.CurrentCustom1Picklist", "OPPORTUNITY STAGE")
                End If

                If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentCustom1FieldName") = String.Empty Then
                    PreferencesEntity.SetValue(EntityName & ".Filter.CurrentCustom1FieldName", "Stage")
                End If

            End If

            ' Picks the default date field the filter works on for each table. Any table not
            ' listed falls to Case Else and gets CREATE_DATE, the same as contacts, companies and
            ' emails.
            Select Case HostTableName
                Case Gallanex.Common.Classes.ACTData.ACTTableName.Activities
                    If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField") = String.Empty Then
                        PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", "START_DATE_TIME")
                    End If

                Case Gallanex.Common.Classes.ACTData.ACTTableName.Contacts
                    If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField") = String.Empty Then
                        PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
                    End If

                Case Gallanex.Common.Classes.ACTData.ACTTableName.Companies
                    If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField") = String.Empty Then
                        PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
                    End If

                Case Gallanex.Common.Classes.ACTData.ACTTableName.Emails
                    If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField") = String.Empty Then
                        PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
                    End If

                ' Both history table names share one default, as do both note table names below.
                Case Gallanex.Common.Classes.ACTData.ACTTableName.History, Gallanex.Common.Classes.ACTData.ACTTableName.tHistory
                    If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField") = String.Empty Then
                        PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", "START_DATE_TIME")
                    End If

                Case Gallanex.Common.Classes.ACTData.ACTTableName.Notes, Gallanex.Common.Classes.ACTData.ACTTableName.tNote
                    If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField") = String.Empty Then
                        PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", "NOTE_DATE")
                    End If

                Case Gallanex.Common.Classes.ACTData.ACTTableName.Opportunities
                    If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField") = String.Empty Then
                        PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", "ESTIMATED_CLOSE_DATE")
                    End If

                Case Else

                    If PreferencesEntity.GetValue(EntityName & ".Filter.CurrentDateField") = String.Empty Then
                        PreferencesEntity.SetValue(EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
                    End If

            End Select

        Catch ex As Exception
            ' An exception here stops the remaining defaults, but keys written before it stay set.
            LogError.Write(ex, "SetDefaultPreferences")
        End Try

    End Sub
End Class
