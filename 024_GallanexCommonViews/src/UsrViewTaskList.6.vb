' Rebuilds the task grid's data from the current activity list and reacts to host notifications
' that activities or activity types changed. RefreshTaskListArray empties the Tasks and Contacts
' tables and re-syncs their columns with the grid. It then fills one row per activity that passes
' the filters, plus contact child rows in hierarchical mode. Finally it rebinds, reapplies color
' rules, restores the row position and re-arms the auto-refresh timer. SkipRefresh is shared
' state: it stays set while selectors are bound or a rebuild runs, so a refresh request reaching
' the guard in that window returns instead of nesting. The notification handlers refresh at once
' when the task view is current or the floating form is in use, and otherwise only set
' NeedToRefreshTaskListPlus so the refresh happens later.
Imports System
Imports System.Globalization

Imports System.Collections.Generic
Imports System.Diagnostics

Imports Act.Framework
Imports Act.Framework.Collections
Imports Act.Framework.Entities
Imports Act.Framework.Activities

Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Classes.Activities

Imports ACTGRIDEX = Act.UI.UserControls.GridEX.GridEXPlus
Imports Act.UI.Core
Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl


#Region "Refresh Methods"


    Friend Sub RefreshTaskListArray()

        ' The hierarchical flag is settled before anything else, because the relation setup and
        ' the contact child rows further down both branch on it.
        Me.usrGridEXActivities.GridExActivities.Hierarchical = isHierarchical(Me.usrGridEXActivities.GridExActivities)

        Me.usrGridEXActivities.GridExActivities.UpdateData()
        Me.usrGridEXActivities.GridExActivities.ResumeLayout()

        Dim intRow As Integer = 0
        Dim intFirstRow As Integer = 0
        Try
            ' A pending SkipRefresh is consumed here: this call clears it and returns before any
            ' table is touched, so exactly one refresh request is swallowed.
            If SkipRefresh Then
                SkipRefresh = False
                Return
            End If
            If BindSelectors Then
                ' SkipRefresh is set before binding selectors, so a refresh request reaching the
                ' guard during the binding returns early.
                SkipRefresh = True
                BindSelectorsAll()
                BindSelectors = False
            End If
            ' An empty date range grid forces selector binding even when BindSelectors is False.
            If Me.GridEXDateRange.RowCount = 0 Then
                SkipRefresh = True
                BindSelectorsAll()
                BindSelectors = False
            End If

            ' Current row and first visible row are captured before the data source is detached,
            ' so the position can be restored after rebinding.
            intRow = Me.usrGridEXActivities.GridExActivities.Row
            intFirstRow = Me.usrGridEXActivities.GridExActivities.FirstRow
        Catch ex As Exception
            LogError.Write(ex, "RefreshTaskList:Setup")
        End Try

        ' The flag stays True for the whole rebuild and is cleared only near the end, so a refresh
        ' reaching the guard meanwhile returns instead of clearing tables mid-build.
        SkipRefresh = True

        ' A progress form is created on every call but shown only above the size threshold below;
        ' it is closed at the end either way.
        oProgressBar = New frmProgressBar
        oProgressBar.Text = "Impact - Task List Plus: refreshing"
        oProgressBar.Owner = HostApplication

        Dim oldCursor As Cursor
        oldCursor = Cursor.Current
        Try

            Cursor.Current = Cursors.WaitCursor

            ' Detaching the grid here is also what lets the check after the build rebind the Tasks
            ' table; if an exception occurs before this line, the old binding stays.
            Me.usrGridEXActivities.GridExActivities.DataSource = Nothing

            oDSTasks.Tables("Contacts").Rows.Clear()
            oDSTasks.Tables("Tasks").Rows.Clear()
            ' Relations are dropped on every pass, so re-adding "ParenttoChild" below cannot fail
            ' as a duplicate name and flat mode carries no relation.
            oDSTasks.Relations.Clear()

            'build both temp data tables
            If Me.usrGridEXActivities.GridExActivities.Hierarchical Then

                ' Links each Tasks row's "ACTIVITY ActivityId" to Contacts rows by "ParentID";
                ' createConstraints is False, so no unique or foreign-key constraints are added to
                ' either table.
                Dim objRel As DataRelation = _
                    New DataRelation("ParenttoChild", _
                    oDSTasks.Tables("Tasks").Columns("ACTIVITY ActivityId"), _
                    oDSTasks.Tables("Contacts").Columns("ParentID"), False)
                oDSTasks.Relations.Add(objRel)
                ' The grid's first child table is bound through the relation name, which is how
                ' contact rows appear under their activity.
                Me.usrGridEXActivities.GridExActivities.RootTable.ChildTables(0).DataMember = "ParenttoChild"

            End If
            ''set the schema for the data table "Tasks"
            Gallanex.Common.Classes.Activities.SyncTasksTableWithGridEx(Me.HostFramework, Me.usrGridEXActivities.GridExActivities, oDSTasks, GetDataMembersColorRule())
            ''set the schema for the data table "Contacts"
            Gallanex.Common.Classes.Activities.SyncContactsTableWithGridEx(Me.HostFramework, Me.usrGridEXActivities.GridExActivities, oDSTasks, GetDataMembersColorRule())

            'projects
            Me.EntityManagerProject = CustomSubEntity.GetEntityManager(HostFramework, EntityNameProject)
            ' Project columns are appended to the grid only when the project entity manager
            ' resolves; otherwise the grid keeps only the synced task columns.
            If Not Me.EntityManagerProject Is Nothing Then
                CustomSubEntity.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.usrGridEXActivities.GridExActivities, Me.EntityManagerProject, False, False)
            End If

            'extended fields
            If Not EntityManagerExtended Is Nothing Then
                CustomSubEntity.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.usrGridEXActivities.GridExActivities, Me.EntityManagerExtended, False, False)
            End If

            ' The Invitations set is cloned after the column sync, so it carries the same schema;
            ' Clone copies structure only, not rows.
            Me.oDSInvitations = Me.oDSTasks.Clone
            Me.oDSInvitations.Tables(0).TableName = "Invitations"
            Me.oDSInvitations.Tables("Invitations").Rows.Clear()

            ' Format conditions are cleared here and rebuilt by BindColorsGridEx after binding.
            Me.usrGridEXActivities.GridExActivities.RootTable.FormatConditions.Clear()

            ' get the preferences
            Dim bolShowOutlookTasks, bolRefreshInternalColorRules, bolPullContactFields, bolProject, bolExtendedFields As Boolean
            ' Preferences are stored as strings; only the value "TRUE" turns a switch on, and any
            ' other value turns it off.
            bolShowOutlookTasks = IIf(PreferencesTLP.GetValue("Show Outlook Tasks") = "TRUE", True, False)
            bolRefreshInternalColorRules = IIf(PreferencesTLP.GetValue("Use ACT's Internal Color Rules") = "TRUE", True, False)
            bolPullContactFields = IIf(PreferencesTLP.GetValue("PullContactFields") = "TRUE", True, False)

            Dim strMemberList As String = GetDataMembersColorRule()
            Dim bolWasASuccess As Boolean = True
            ' set up the array of activities
            Dim aryActivityBox As New System.Collections.ArrayList
            Dim intCounter As Integer = Nothing

            ' With no activities, the loop is skipped and the grid is bound to empty tables.
            If AryActivities.Count <> 0 Then

                bolProject = IIf(PreferencesTLP.GetValue("Project.Switch") = "TRUE", True, False)
                bolExtendedFields = IIf(PreferencesTLP.GetValue("ExtendedFields.Switch") = "TRUE", True, False)

                'Check if a extended field is in the grid
                If Not EntityManagerExtended Is Nothing Then
                    ' If any visible root column's DataMember contains the extended entity's name,
                    ' extended data is loaded even when the preference switch is off, so visible
                    ' extended columns are filled.
                    For Each column As Janus.Windows.GridEX.GridEXColumn In Me.usrGridEXActivities.GridExActivities.RootTable.Columns
                        If column.Visible Then
                            If column.DataMember.Contains(EntityManagerExtended.ManagedEntity.Name) Then
                                bolExtendedFields = True
                                Exit For
                            End If
                        End If
                    Next
                End If

                ' The progress bar threshold depends on the project switch, because each row then
                ' needs a project lookup. For example, 150 activities show the bar with projects
                ' on (150 > 100) but not with projects off (150 < 1000).
                Dim maxActivityCount As Integer = 1000
                If bolProject Then
                    maxActivityCount = 100
                End If

                If AryActivities.Count > maxActivityCount Then
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 1
                    ' Maximum is the activity count, so the bar advances once per activity through
                    ' PerformStep in the loop.
                    oProgressBar.ProgressBar1.Maximum = AryActivities.Count
                    oProgressBar.Show()
                    oProgressBar.Refresh()
                    oProgressBar.TopMost = True
                End If

                For Each oActivity As Activity In AryActivities
                    ' Visibility ties the per-row step to the threshold decision above; below the
                    ' threshold no progress work is done.
                    If oProgressBar.Visible = True Then
                        oProgressBar.ProgressBar1.PerformStep()
                        oProgressBar.Refresh()
                    End If

                    Dim bolShowTask As Boolean = True
                    ' With Outlook tasks turned off, only activities whose SourceId is ActNative
                    ' are kept.
                    If Not bolShowOutlookTasks Then
                        If Not oActivity.SourceId = ActivityRecordSource.ActNative Then
                            bolShowTask = False
                        End If
                    End If

                    If bolShowTask Then

                        ' Hide Invitation in NOT Calendar View
                        Dim showInvitation As Boolean = True
                        ' In task list mode an activity is left out unless its invitation status
                        ' is NotOrganizer; other view modes keep every activity that passed the
                        ' source filter.
                        If Me.EntityViewMode = EntityViewMode.TaskList And Not oActivity.InvitationStatus = ActivityInvitationStatus.NotOrganizer Then
                            showInvitation = False
                        End If


                        If showInvitation Then
                            Dim oDataRow As DataRow = Me.oDSTasks.Tables("Tasks").NewRow

                            ' Project Entity
                            Dim subentityProject As CustomSubEntityGallanex = Nothing
                            ' Project and extended sub-entities are fetched only when their switch
                            ' is on; otherwise Nothing is passed to the row builder.
                            If bolProject Then
                                subentityProject = CustomSubEntityRelations.getProjectSubEntity(Me.HostFramework, Me.EntityDataMode, EntityManagerProject, oActivity)
                            End If

                            Dim subentityExtender As CustomSubEntityGallanex = Nothing
                            If bolExtendedFields Then
                                subentityExtender = CustomSubEntityRelations.setActivityExtenedEntity(Me.HostFramework, Me.EntityDataMode, oActivity, Me.EntityManagerExtended, Me.EntityManagerRelation)
                            End If

                            Gallanex.Common.Classes.Activities.PopulateActivityRowGridEx( _
                                        Me.HostFramework, oDataRow, oActivity, bolRefreshInternalColorRules, _
                                        usrGridEXActivities.GridExActivities, strMemberList, bolPullContactFields, subentityProject, Me.EntityManagerProject, _
                                        subentityExtender, _
                                        Me.EntityManagerExtended, Me.RTFTextBox, Me.HourFormat, False, False)

                            ' The row is added only after it is fully populated, so a failure
                            ' inside the builder leaves no partial row in the table.
                            Me.oDSTasks.Tables("Tasks").Rows.Add(oDataRow)

                            ' activity view floating
                            If Me.usrGridEXActivities.GridExActivities.Hierarchical Then

                                ' One Contacts row is added per activity contact, keyed by the
                                ' activity's id so the relation places it under the right task.
                                For Each oContact As Act.Framework.Activities.ActivityContact In oActivity.ActivityContacts
                                    Dim dtrGridEX As DataRow
                                    dtrGridEX = Me.oDSTasks.Tables("Contacts").NewRow
                                    Gallanex.Common.Classes.Activities.PopulateContactRowGridEx( _
                                        Me.HostFramework, dtrGridEX, oContact, oActivity.ActivityId, _
                                        Me.usrGridEXActivities.GridExActivities, strMemberList, bolPullContactFields)

                                    Me.oDSTasks.Tables("Contacts").Rows.Add(dtrGridEX)
                                    ' AcceptChanges marks the new contact rows as unchanged after
                                    ' each add.
                                    Me.oDSTasks.Tables("Contacts").AcceptChanges()
                                Next
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ' A failure stops the build at that activity, but execution continues to binding, so
            ' the grid shows the rows added so far.
            LogError.Write(ex, "RefreshTaskList:dtGridEx.Rows.Add")
        End Try

        Try
            If Me.usrGridEXActivities.GridExActivities.DataSource Is Nothing Then
                ' Rebinding happens only while DataSource is still Nothing, which is normally the
                ' case after the detach above.
                Me.usrGridEXActivities.GridExActivities.SetDataBinding(Me.oDSTasks.Tables("Tasks"), "")
            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshTaskList:usrGridExTasks.GridEX_Tasks:SetDataBinding")
        End Try

        Try
            ' Color rules are applied after binding so they act on the rebuilt rows; a failure is
            ' logged with the rules file name.
            Me.BindColorsGridEx(PreferencesTLP.xmlFileNameColorRules, True)
        Catch ex As Exception
            LogError.Write(ex, "BindColors:" & PreferencesTLP.xmlFileNameColorRules)
        End Try


        Try
            ' A hidden control gets its selection cleared, and is then made visible further down.
            If Not Me.Visible Then
                ' clear the selected rows
                ' don't allow user to select anything and create an effect
                Me.usrGridEXActivities.GridExActivities.SelectedItems.Clear()
            Else
                If Not Me.usrGridEXActivities.GridExActivities.RowCount = 0 Then

                    ' Restores the saved position within the new row count. For example, a saved
                    ' row 12 with 10 rows moves to row 9 and leaves FirstRow as the grid set it. A
                    ' saved row of -1 becomes row 0.
                    If intRow > Me.usrGridEXActivities.GridExActivities.RowCount - 1 Then
                        Me.usrGridEXActivities.GridExActivities.Row = Me.usrGridEXActivities.GridExActivities.RowCount - 1
                    Else
                        Me.usrGridEXActivities.GridExActivities.Row = IIf(intRow > -1, intRow, 0)
                        Me.usrGridEXActivities.GridExActivities.FirstRow = IIf(intFirstRow > -1, intFirstRow, 0)
                    End If

                End If
            End If
            If Not Me.Visible Then
                Me.Visible = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshTaskList:Me.Visible")
        End Try

        RefreshStatusPanel()

        ' Clearing the flag here lets the next refresh request run in full.
        SkipRefresh = False

        Me.usrGridEXActivities.GridEXAddHandlers()

        Cursor.Current = oldCursor

        ' The interval is minutes times 60000 ms; for example, "5" gives 300000 ms. A value that
        ' does not parse, or one that gives an interval below 1 which the timer rejects, falls
        ' back to 750000 ms.
        If PreferencesTLP.GetValue("TaskList.AutoRefresh") = "TRUE" Then
            Me.TimerRefresh.Enabled = True
            Try
                Me.TimerRefresh.Interval = Convert.ToInt32(60000 * CDec(PreferencesTLP.GetValue("TaskList.AutoRefreshMinutes")))
            Catch ex As Exception
                Me.TimerRefresh.Interval = 750000
            End Try
        Else
            Me.TimerRefresh.Enabled = False
        End If

        ' Closed unconditionally, since the progress form is created on every pass.
        oProgressBar.Close()

    End Sub

    Private Sub RefreshStatusPanel()
        Try

            If Not HostApplication Is Nothing Then
            End If

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' When a custom activity type is added, the type list is rebound from its XML file before the
    ''' full refresh; a binding failure is logged and the refresh still runs.
    ''' </summary>
    Friend Sub CustomActivityAdded(ByVal activityType As ActivityType)
        Try
            BindTypes(PreferencesTLP.xmlFileNameTaskTypes)
        Catch ex As Exception
            LogError.Write(ex, "BindTypes:" & PreferencesTLP.xmlFileNameTaskTypes)

        End Try
        RefreshTaskListPlus()

    End Sub

    ''' <summary>
    ''' Deletes the first types row whose Column2 matches the type's name before the rename. The
    ''' loop exits right after the delete, and AcceptChanges commits it before the list is rebound.
    ''' If no row matches, nothing is deleted and the rebind and refresh still run.
    ''' </summary>
    Friend Sub CustomActivityChanged(ByVal activityType As ActivityType, ByVal origName As String)
        Dim row As DataRow, rowDeleted As Boolean = False
        For Each row In oDSTasksTypes.Tables(0).Rows
            If row.Item("Column2") = origName Then
                row.Delete()
                Exit For
            End If
        Next
        oDSTasksTypes.Tables(0).AcceptChanges()
        Try
            BindTypes(PreferencesTLP.xmlFileNameTaskTypes)
        Catch ex As Exception
            LogError.Write(ex, "BindTypes:" & PreferencesTLP.xmlFileNameTaskTypes)

        End Try
        RefreshTaskListPlus()
    End Sub

    ''' <summary>
    ''' Same as a rename, but matched on the removed type's current name.
    ''' </summary>
    Friend Sub CustomActivityRemoved(ByVal activityType As ActivityType)
        Dim row As DataRow, rowDeleted As Boolean = False
        For Each row In oDSTasksTypes.Tables(0).Rows
            If row.Item("Column2") = activityType.Name Then
                row.Delete()
                Exit For
            End If
        Next
        oDSTasksTypes.Tables(0).AcceptChanges()
        Try
            BindTypes(PreferencesTLP.xmlFileNameTaskTypes)
        Catch ex As Exception
            LogError.Write(ex, "BindTypes:" & PreferencesTLP.xmlFileNameTaskTypes)

        End Try
        RefreshTaskListPlus()
    End Sub

    ''' <summary>
    ''' The priority list is rebound from its XML file before the full refresh, so the grid sees
    ''' updated priorities.
    ''' </summary>
    Private Sub ActivityPriorityUpdated()
        ' need to refresh the priorities list
        Try
            BindPriorities(PreferencesTLP.xmlFileNameTaskPriorities)
        Catch ex As Exception
            LogError.Write(ex, "BindPriorities:" & PreferencesTLP.xmlFileNameTaskPriorities)

        End Try
        RefreshTaskListPlus()
    End Sub

    ''' <summary>
    ''' Extended fields and project tracking run first, for every update, whether or not the grid is
    ''' touched afterwards. Tracking into a project happens only for types CanTrackActivity accepts
    ''' against odsTypesProjects. Parent totals are updated whenever a project manager exists.
    ''' </summary>
    Friend Sub ActivityUpdateComplete(ByVal Activity As Act.Framework.Activities.IActivity)
        Try
            ' project code
            Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivityExtendedFields(Me.HostFramework, CType(Activity, Act.Framework.Activities.Activity))
            If Not Me.EntityManagerProject Is Nothing Then
                If CustomSubEntityRelations.CanTrackActivity(HostFramework, Activity.Type, Me.odsTypesProjects) Then
                    CustomSubEntityRelations.TrackActivityIntoProject(Me.HostApplication, Me.HostFramework, Me.EntityDataMode, CType(Activity, Act.Framework.Activities.Activity), Me.EntityManagerProject, Me.PreferencesDIT)
                End If
                ' update the totals for any parent activity
                CustomSubEntityRelations.UpdateActivitiesProjectTotals(Me.HostFramework, CType(Activity, Act.Framework.Activities.Activity))
            End If
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_UpdateActivityComplete")
        End Try

        Try
            If Not Me.HostApplication Is Nothing Then
                ' In the task view, the floating form or calendar mode the grid is patched in
                ' place instead of rebuilt; any other current view only marks a deferred refresh,
                ' and with no host a full refresh runs.
                If Me.HostApplication.CurrentViewName = "Act.UI.ITaskView" OrElse Me.loFormFloat Or Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Calendar Then

                    ' Row is -1 when no row is current, or the current row holds another activity,
                    ' and then nothing is rewritten.
                    If Me.usrGridEXActivities.GridExActivities.Row > -1 AndAlso Me.usrGridEXActivities.GridExActivities.GetRow(Me.usrGridEXActivities.GridExActivities.Row).DataRow.Row("ACTIVITY ActivityId").ToString() = Activity.ActivityId.ToString() Then
                        ' Only the current row is rewritten, with the same preferences and
                        ' sub-entities a full rebuild would use; other rows keep their old values
                        ' until the next refresh.
                        Dim bolRefreshInternalColorRules As Boolean = IIf(PreferencesTLP.GetValue("Use ACT's Internal Color Rules") = "TRUE", True, False)
                        Dim bolPullContactFields As Boolean = IIf(PreferencesTLP.GetValue("PullContactFields") = "TRUE", True, False)
                        ' Project Entity Manager
                        Dim subEntityProject As CustomSubEntityGallanex = CustomSubEntityRelations.getProjectSubEntity(Me.HostFramework, Me.EntityDataMode, EntityManagerProject, Activity)

                        ' extender entity manager
                        Dim subEntityExtender As CustomSubEntityGallanex = CustomSubEntityRelations.setActivityExtenedEntity(Me.HostFramework, Me.EntityDataMode, Activity, Me.EntityManagerExtended, Me.EntityManagerRelation)
                        ' The bound DataRow is overwritten directly, so the grid shows the change
                        ' without rebinding.
                        Gallanex.Common.Classes.Activities.PopulateActivityRowGridEx(Me.HostFramework, Me.usrGridEXActivities.GridExActivities.GetRow(Me.usrGridEXActivities.GridExActivities.Row).DataRow.Row, Activity, bolRefreshInternalColorRules, Me.usrGridEXActivities.GridExActivities, GetDataMembersColorRule, bolPullContactFields, subEntityProject, Me.EntityManagerProject, subEntityExtender, Me.EntityManagerExtended, Me.RTFTextBox, Me.HourFormat, False, False)

                    End If
                Else
                    Me.NeedToRefreshTaskListPlus = True
                End If
            Else
                RefreshTaskListPlus()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_UpdateActivityComplete")
        End Try
    End Sub

    ''' <summary> Callback activated by Activity Manager upon currently handled Activity deletion complete notification.</summary> 
    Private Sub ActivityDeleteComplete(ByVal activityKey As Guid, ByVal startTime As DateTime, ByVal endTime As DateTime, ByVal isRecurring As Boolean)
        ' Deletions refresh fully in the task view or floating form and are otherwise deferred;
        ' unlike updates, calendar mode alone does not trigger an immediate refresh.
        Try
            If Not Me.HostApplication Is Nothing Then

                If Me.HostApplication.CurrentViewName = "Act.UI.ITaskView" OrElse Me.loFormFloat Then
                    RefreshTaskListPlus()
                Else
                    Me.NeedToRefreshTaskListPlus = True
                End If
            Else
                RefreshTaskListPlus()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_DeleteActivityComplete")
        End Try
    End Sub

    Friend Sub ActivityCreateComplete(ByVal ActivityTemplate As Act.Framework.Activities.IActivity)
        Try
            If Not Me.HostApplication Is Nothing Then
                If Me.HostApplication.CurrentViewName = "Act.UI.ITaskView" OrElse Me.loFormFloat Then
                    ' The activity is fetched with no instance restriction for the extended field
                    ' and project tracking step, which is skipped when isCalendarToolkitInstalled
                    ' is set.
                    Dim oActivity As Activity = GetActivityByGuid(Me.HostFramework, ActivityTemplate.ActivityId, FirstInstanceRestriction.None, True)

                    If Not isCalendarToolkitInstalled Then
                        Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivityExtendedFields(Me.HostFramework, oActivity)
                        If Not Me.EntityManagerProject Is Nothing Then
                            If CustomSubEntityRelations.CanTrackActivity(HostFramework, oActivity.Type, Me.odsTypesProjects) Then
                                CustomSubEntityRelations.TrackActivityIntoProject(HostApplication, HostFramework, EntityDataMode, oActivity, EntityManagerProject, PreferencesDIT)
                            End If
                            ' update the totals for any parent activity
                            CustomSubEntityRelations.UpdateActivitiesProjectTotals(HostFramework, oActivity)
                        End If
                    End If


                    Dim oFilterActivity As Activity = Nothing

                    ' A second fetch uses the Series restriction; only when it returns an activity
                    ' is a single row appended to Tasks. No full rebuild happens and no contact
                    ' child rows are added.
                    oFilterActivity = GetActivityByGuid(Me.HostFramework, ActivityTemplate.ActivityId, FirstInstanceRestriction.Series, True)

                    ' if there is no oActivity child then we want to see invitations in view
                    If oFilterActivity IsNot Nothing Then
                        Dim IsCheckedInternalColorRules As Boolean = IIf(PreferencesTLP.GetValue("Use ACT's Internal Color Rules") = "TRUE", True, False)
                        Dim dataRow As DataRow = Me.oDSTasks.Tables("Tasks").NewRow

                        Dim IsCheckedPullContactFields As Boolean = IIf(PreferencesTLP.GetValue("PullContactFields") = "TRUE", True, False)
                        ' Project Entity
                        Dim subentityProject As CustomSubEntityGallanex = CustomSubEntityRelations.getProjectSubEntity(Me.HostFramework, Me.EntityDataMode, Me.EntityManagerProject, oFilterActivity)

                        Dim subentityExtender As CustomSubEntityGallanex = CustomSubEntityRelations.setActivityExtenedEntity(Me.HostFramework, Me.EntityDataMode, oFilterActivity, Me.EntityManagerExtended, Me.EntityManagerRelation)
                        PopulateActivityRowGridEx(Me.HostFramework, dataRow, oFilterActivity, IsCheckedInternalColorRules, Me.usrGridEXActivities.GridExActivities, GetDataMembersColorRule(), IsCheckedPullContactFields, subentityProject, Me.EntityManagerProject, subentityExtender, Me.EntityManagerExtended, Me.RTFTextBox, Me.HourFormat, False, False)

                        Me.oDSTasks.Tables("Tasks").Rows.Add(dataRow)
                    End If

                Else
                    ' handle the calendar view refresh
                    If Me.EntityViewMode = EntityViewMode.Calendar Then
                        ' In calendar mode outside the task view, a refresh runs only when the tab
                        ' mode matches the current detail view (contact, company or group); other
                        ' views do nothing now.
                        If Me.EntityTabMode = EntityTabMode.TabDetailsContact And Me.HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                            Me.RefreshTaskList()
                        End If
                        If Me.EntityTabMode = EntityTabMode.TabDetailsCompany And Me.HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" Then
                            Me.RefreshTaskList()
                        End If
                        If Me.EntityTabMode = EntityTabMode.TabDetailsGroup And Me.HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" Then
                            Me.RefreshTaskList()
                        End If
                    Else
                        ' Outside calendar mode the new activity is picked up by a later deferred
                        ' refresh.
                        Me.NeedToRefreshTaskListPlus = True
                    End If

                End If
            Else
                ' Without a host application there is no current view to test, so a full refresh
                ' runs at once.
                RefreshTaskListPlus()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_CreateActivityComplete")
        End Try

    End Sub

    ''' <summary> Called when an activities change has been detected by ACT.  This does
    '''           NOT mean there was a change detected by Act.Views.UnclearActivities.
    ''' </summary>
    ''' 
    Friend Sub BroadcastActivityChangeDetected(ByVal activityTransportInfo As Act.Framework.Activities.IActivity)
        Try
            If Not Me.HostApplication Is Nothing Then
                ' Same immediate-or-deferred rule as deletions: refresh in the task view or
                ' floating form, otherwise mark the refresh as pending.
                If Me.HostApplication.CurrentViewName = "Act.UI.ITaskView" OrElse Me.loFormFloat Then
                    RefreshTaskListPlus()
                Else
                    Me.NeedToRefreshTaskListPlus = True
                End If
            Else
                RefreshTaskListPlus()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_ActivityUnCleared")
        End Try
    End Sub

    ''' <summary> Called when manager un-clear to refresh button.</summary>
    Friend Sub ActivityUnCleared(ByVal activity As Act.Framework.Activities.IActivity)
        Try
            If Not Me.HostApplication Is Nothing Then
                ' The un-cleared activity is not used; the whole list is refreshed or the refresh
                ' is deferred, as for other changes.
                If Me.HostApplication.CurrentViewName = "Act.UI.ITaskView" OrElse Me.loFormFloat Then
                    RefreshTaskListPlus()
                Else
                    Me.NeedToRefreshTaskListPlus = True
                End If
            Else
                RefreshTaskListPlus()
            End If
        Catch ex As Exception
            LogError.Write(ex, "ACTAPP_ActivityUnCleared")
        End Try
    End Sub
#End Region



End Class
