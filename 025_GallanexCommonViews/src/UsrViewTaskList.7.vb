' Part of a Windows Forms user control that lists activities in a Janus GridEX grid bound to the
' Tasks table of oDSTasks, with a Contacts child table when the grid is hierarchical.
' RefreshTaskListArray rebuilds both tables from AryActivities. It filters each activity, fills
' each row through the shared Activities helpers and rebinds the grid, using SkipRefresh as a
' guard against nested refreshes. The activity event handlers either patch one row in place,
' append a new row, rebind the type or priority lists before calling RefreshTaskListPlus, or only
' set NeedToRefreshTaskListPlus when the task view is not current and the control is not floating.
' All of them share oDSTasks, oDSTasksTypes, the entity managers and the two preference stores.
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Security.AccessControl

Imports Act.Framework.Security

Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Personalization
Imports Act.Framework.Companies
Imports Act.Framework.CustomEntities

Imports Gallanex.Common.WebService
Imports gExtension.Identity
Imports gExtension.Linq
Imports gExtension.Windows
Imports System.Drawing.Design
Imports gExtension.FilePath
Imports gExtension.Web
Imports gExtension.Reflection
Imports gCalendar
Imports gData

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region " Private Variables "

    '-- store HostApplication object

    '-- progress bar





    ' these are needed to restore state before refresh

#End Region

    ''' <summary>
    ''' Add any rows needed to the GridExActivities DataTable
    ''' </summary>
    Friend Sub RefreshTaskListArray()

        ' These three grid calls run before the SkipRefresh check, so they happen even when the
        ' rest of the refresh is skipped. The Hierarchical value set here later decides whether
        ' the Contacts relation is built and whether contact rows are filled.
        usrGridEXActivities.GridExActivities.Hierarchical = isHierarchical(usrGridEXActivities.GridExActivities)
        usrGridEXActivities.GridExActivities.UpdateData()
        usrGridEXActivities.GridExActivities.ResumeLayout()
        '-- get place in the grid

        Dim liActivityRow As Integer = 0
        ' Both positions default to 0 and keep that value if the setup block throws. The end of
        ' the method uses them to put the selection and scroll position back.
        Dim liFirstActivityRow As Integer = 0
        Try
            ' The flag is consumed on the way out, so a blocked call is skipped once and the next
            ' call runs normally. Returning here also skips creating the progress bar.
            If SkipRefresh = True Then
                SkipRefresh = False

                Exit Sub
            End If
            '-- on first pass, get the selectors in place
            If BindSelectors Then
                ' The guard is set before BindSelectorsAll so that a refresh triggered from inside
                ' the binding returns at the check above instead of rebuilding the grid.
                SkipRefresh = True

                BindSelectorsAll()

                BindSelectors = False

            End If

            '-- before first initialization get selectors in place
            If GridEXDateRange.RowCount = 0 Then
                ' This runs even when BindSelectors is already False, whenever the date range grid
                ' has no rows yet, so the selectors are in place before the first rebuild.
                SkipRefresh = True

                BindSelectorsAll()

                BindSelectors = False

            End If

            ' If anything in this setup throws, the error is logged and the refresh carries on
            ' with the saved positions left at 0.
            liActivityRow = usrGridEXActivities.GridExActivities.Row
            liFirstActivityRow = usrGridEXActivities.GridExActivities.FirstRow
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshTaskList:Setup")
        End Try

        ' The guard stays set for the whole rebuild and is released near the end. The later blocks
        ' each catch their own exceptions, so the code that clears the guard is still reached
        ' after a failure.
        SkipRefresh = True

        ' A new progress form is created on every refresh. It is only shown when the activity
        ' count passes the threshold below, but it is closed at the end in every case.
        oProgressBar = New Gallanex.Common.Utilities.frmProgressBar

        oProgressBar.Text = "Impact - Task List Plus: refreshing"
        oProgressBar.Owner = HostApplication


        ' This local variable shadows the Cursor type and keeps the current cursor, so the wait
        ' cursor can be undone at the end of the method.
        Dim Cursor As Cursor = cursor.Current

        Dim iCount As Integer
        Dim bTrackProjects1 As Boolean

        Dim ColumnBeingTracked As Janus.Windows.GridEX.GridEXColumn


        Dim oActivity As Act.Framework.Activities.Activity

        Dim AddActivityRecord As Boolean

        Dim DataRow As System.Data.DataRow
        Dim DataRowContacts As System.Data.DataRow

        Dim CustomSubEntity As Gallanex.Common.Classes.CustomSubEntityGallanex


        '-- added for Custom Tracking
        Dim ProjectSubEntity As Gallanex.Common.Classes.CustomSubEntityGallanex


        Dim oActivityContact As Act.Framework.Activities.ActivityContact

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Detaching the grid before the tables are cleared keeps it from tracking each row
            ' change. It also leaves DataSource empty, so the binding check after the loop binds
            ' again.
            usrGridEXActivities.GridExActivities.DataSource = Nothing


            ' The relations are dropped so that "ParenttoChild" can be added again below, because
            ' adding a second relation with the same name would fail.
            oDSTasks.Tables("Contacts").Rows.Clear()
            oDSTasks.Tables("Tasks").Rows.Clear()
            oDSTasks.Relations.Clear()


            If usrGridEXActivities.GridExActivities.Hierarchical = True Then

                ' The relation joins Tasks "ACTIVITY ActivityId" to Contacts "ParentID" with
                ' constraints turned off, so a contact row without a matching task does not throw.
                ' The grid's first child table is then pointed at the relation by its name.
                Dim rel As New DataRelation("ParenttoChild", oDSTasks.Tables("Tasks").Columns("ACTIVITY ActivityId"), oDSTasks.Tables("Contacts").Columns("ParentID"), False)
                oDSTasks.Relations.Add(rel)
                usrGridEXActivities.GridExActivities.RootTable.ChildTables(0).DataMember = "ParenttoChild"

            End If

            ' Both tables are passed to the shared helpers, together with the grid and the
            ' colour-rule data members, before any row is added, so later NewRow calls get the
            ' columns the grid expects.
            Gallanex.Common.Classes.Activities.SyncTasksTableWithGridEx(HostFramework, usrGridEXActivities.GridExActivities, oDSTasks, GetDataMembersColorRule())
            Gallanex.Common.Classes.Activities.SyncContactsTableWithGridEx(HostFramework, usrGridEXActivities.GridExActivities, oDSTasks, GetDataMembersColorRule())


            '--  set a default Entity
            EntityManagerProject = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(HostFramework, EntityNameProject)
            ' Project columns are only added when an entity manager for EntityNameProject is
            ' found. EntityManagerExtended is not looked up here and is used with whatever value
            ' it already holds.
            If Not IsNothing(EntityManagerProject) Then

                Gallanex.Common.Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, usrGridEXActivities.GridExActivities, EntityManagerProject, False, False)

            End If

            If Not IsNothing(EntityManagerExtended) Then

                Gallanex.Common.Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, usrGridEXActivities.GridExActivities, EntityManagerExtended, False, False)
            End If

            ' DataSet.Clone copies the schema, including the relation just added, but no rows. The
            ' first table of the copy is renamed to "Invitations".
            oDSInvitations = oDSTasks.Clone
            oDSInvitations.Tables(0).TableName = "Invitations"
            oDSInvitations.Tables("Invitations").Rows.Clear()

            usrGridEXActivities.GridExActivities.RootTable.FormatConditions.Clear()

            '-- these must be on the Preferences form fro users to make decisions on them
            Dim ShowOutlookTasks As Boolean = CBool(IIf(PreferencesTLP.GetValue("Show Outlook Tasks") = "TRUE", True, False))

            Dim bUseACTColorRule As Boolean = CBool(IIf(PreferencesTLP.GetValue("Use ACT's Internal Color Rules") = "TRUE", True, False))

            Dim bPullContactsFields As Boolean = CBool(IIf(PreferencesTLP.GetValue("PullContactFields") = "TRUE", True, False))

            ' The colour-rule data member string is worked out once here and reused for every row
            ' in the loop.
            Dim sFieldValue As String = GetDataMembersColorRule()

            Dim bDone As Boolean = True

            Dim AryObjectIDs As New ArrayList

            iCount = 0

            ' When AryActivities is empty, no rows are added and the grid is still bound below, to
            ' an empty Tasks table.
            If Not AryActivities.Count = 0 Then

                ' The project tracking switch is stored per database, because its key starts with
                ' HostFramework.CurrentDatabase, and it is read from Preferences rather than
                ' PreferencesTLP.
                bTrackProjects1 = CBool(IIf(Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE", True, False))


                Dim bTrackExtendedFields1 As Boolean = CBool(IIf(PreferencesTLP.GetValue("ExtendedFields.Switch") = "TRUE", True, False))

                '-- turn Extended Fields ON if it is on the grid for viewing

                '-- double check that extended field entity is not empty
                If (Not IsNothing(EntityManagerExtended)) Then

                    ' Extended-field lookup is forced on, even when its preference is off, as soon
                    ' as any visible root column's DataMember contains the extended entity name.
                    ' The loop stops at the first such column.
                    For Each ColumnBeingTracked In usrGridEXActivities.GridExActivities.RootTable.Columns

                        If ColumnBeingTracked.Visible = True Then
                            '-- see if it is an extended colomn that is visible
                            If ColumnBeingTracked.DataMember.Contains(EntityManagerExtended.ManagedEntity.Name) Then
                                bTrackExtendedFields1 = True
                                Exit For
                            End If
                        End If

                    Next

                End If

                '-- update the progress bar

                Dim iProgressbar As Integer = 1000
                ' The threshold drops from 1000 to 100 when project tracking adds a lookup for
                ' each row. For example, 150 activities with tracking on show the bar with Maximum
                ' 150, while with tracking off they do not show it.
                If bTrackProjects1 = True Then

                    iProgressbar = 100
                End If

                If AryActivities.Count > iProgressbar Then

                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 1
                    oProgressBar.ProgressBar1.Maximum = AryActivities.Count

                    oProgressBar.Show()
                    oProgressBar.Refresh()
                    oProgressBar.TopMost = True

                End If

                '--- now populate rows with data values, each activity

                For Each oActivity In AryActivities
                    ' The bar steps once per activity, and only when it was shown above.
                    If oProgressBar.Visible Then

                        oProgressBar.ProgressBar1.PerformStep()
                        oProgressBar.Refresh()

                    End If

                    '-- show all activities
                    AddActivityRecord = True

                    '-- ACT then Outlook on Prefs
                    If ShowOutlookTasks = False Then
                        ' With Outlook tasks hidden, only activities whose SourceId is
                        ' ActivityRecordSource.Act are kept.
                        If oActivity.SourceId <> ActivityRecordSource.Act Then
                            AddActivityRecord = False
                        End If
                    End If

                    '-- only select what is in Union List View from invitations
                    If AddActivityRecord = True Then


                        Dim bIncludeRow As Boolean = True
                        ' In ByEntity view mode, any activity with an invitation status other than
                        ' None is left out. In other modes every activity that passed the source
                        ' filter is kept.
                        If EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.ByEntity And oActivity.InvitationStatus <> ActivityInvitationStatus.None Then

                            bIncludeRow = False

                        End If

                        If bIncludeRow Then

                            ' NewRow only creates a row with the table's columns. The row joins
                            ' the table at Rows.Add, after it has been filled.
                            DataRow = oDSTasks.Tables("Tasks").NewRow

                            '-- bring in Project data
                            ProjectSubEntity = Nothing
                            ' When tracking is off, ProjectSubEntity stays Nothing. It is reset
                            ' for every activity so a value from the previous activity is never
                            ' reused.
                            If bTrackProjects1 Then

                                ProjectSubEntity = Gallanex.Common.Classes.CustomSubEntityRelations.getProjectSubEntity(HostApplication, HostFramework, EntityDataMode, EntityManagerProject, oActivity)

                            End If

                            CustomSubEntity = Nothing
                            ' The same reset-then-fetch pattern applies to the extended entity,
                            ' which is controlled by the switch worked out before the loop.
                            If bTrackExtendedFields1 Then

                                CustomSubEntity = Gallanex.Common.Classes.CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, oActivity, EntityManagerExtended, EntityManagerRelation)

                            End If

                            ' One shared helper fills the row from the activity, the colour-rule
                            ' settings and the optional project and extended entities. The same
                            ' call is used by the single-row update and create handlers below.
                            Gallanex.Common.Classes.Activities.PopulateActivityRowGridEx(HostApplication, HostFramework, DataRow, oActivity, bUseACTColorRule, usrGridEXActivities.GridExActivities, sFieldValue, bPullContactsFields, ProjectSubEntity, EntityManagerProject, _
                                                CustomSubEntity, EntityManagerExtended, Me.RTFTextBox, Me.HourFormat, False, False)

                            oDSTasks.Tables("Tasks").Rows.Add(DataRow)

                            '-- this code is necessary for grouping callendar info in Child Table(0) called Contacts
                            If usrGridEXActivities.GridExActivities.Hierarchical = True Then

                                '-- go get them now and populate the Contacts sql table
                                For Each oActivityContact In oActivity.ActivityContacts

                                    '//- create a new row to add
                                    DataRowContacts = oDSTasks.Tables("Contacts").NewRow

                                    ' Each contact row's ParentID comes from oActivity.ActivityId,
                                    ' which is what the relation built above matches against the
                                    ' task row's activity id.
                                    Gallanex.Common.Classes.Activities.PopulateContactRowGridEx(HostApplication, HostFramework, DataRowContacts, oActivityContact, oActivity.ActivityId, usrGridEXActivities.GridExActivities, sFieldValue, bPullContactsFields)

                                    oDSTasks.Tables("Contacts").Rows.Add(DataRowContacts)

                                    ' AcceptChanges runs after every contact row, which marks all
                                    ' Contacts rows as unchanged. Task rows stay in the Added
                                    ' state.
                                    oDSTasks.Tables("Contacts").AcceptChanges()


                                Next

                            End If

                        End If

                    End If
                Next

            End If

        Catch ex As Exception
            ' An exception stops the loop for the remaining activities. Rows added so far are
            ' kept, and binding still happens below.
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshTaskList:dtGridEx.Rows.Add")
        End Try

        Try

            ' This binds again only when DataSource is empty. That is the normal case after it was
            ' set to Nothing above, but not when the earlier Try failed before that line.
            If IsNothing(usrGridEXActivities.GridExActivities.DataSource) Then

                usrGridEXActivities.GridExActivities.SetDataBinding(oDSTasks.Tables("Tasks"), "")

            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshTaskList:usrGridExTasks.GridEX_Tasks:SetDataBinding")
        End Try

        Try
            '-- added for ColorRule bindings
            BindColorsGridEx(PreferencesTLP.xmlFileNameColorRules, True)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindColors:" & PreferencesTLP.xmlFileNameColorRules)

        End Try


        Try
            ' While the control is still hidden, as on its first display, the selection is cleared
            ' instead of restored, and the control is then made visible.
            If Me.Visible = False Then
                '-- this clears the select the first row bar the first time through

                usrGridEXActivities.GridExActivities.SelectedItems.Clear()
            Else

                ' With no rows the position is left alone. A saved row past the end moves to the
                ' last row; for example, saved row 12 with 10 rows selects row 9 and leaves
                ' FirstRow unchanged. Otherwise both saved values are put back, with -1 turned
                ' into 0.
                If usrGridEXActivities.GridExActivities.RowCount = 0 Then

                ElseIf liActivityRow > usrGridEXActivities.GridExActivities.RowCount - 1 Then

                    usrGridEXActivities.GridExActivities.Row = usrGridEXActivities.GridExActivities.RowCount - 1

                Else

                    usrGridEXActivities.GridExActivities.Row = IIf(liActivityRow > -1, liActivityRow, 0)
                    usrGridEXActivities.GridExActivities.FirstRow = IIf(liFirstActivityRow > -1, liFirstActivityRow, 0)

                End If

            End If

            If Me.Visible = False Then
                Me.Visible = True
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshTaskList:Me.Visible")
        End Try

        RefreshStatusPanel()

        ' Releasing the guard here lets later refresh requests run again.
        SkipRefresh = False

        '-- 2007.06.15 usrGridEXActivities.gridex... all events on the form

        usrGridEXActivities.GridEXAddHandlers()

        ' The cursor saved at the start is restored after the rebuild has finished.
        System.Windows.Forms.Cursor.Current = Cursor


        '-- put this in RefreshTaskListArray because using an event or a Preference value change forces this to occur
        If CBool(Preferences.GetValue("View.AutoRefresh") = "TRUE") Then

            ' The interval is the minutes preference times 60000, so 5 gives 300000 ms. A value
            ' that is not numeric, or an interval the timer rejects such as 0, falls into the
            ' Catch block and uses 750000.
            TimerRefresh.Enabled = True

            '-- when Prefs are set by RefreshTimerSetup
            Try
                TimerRefresh.Interval = Decimal.Multiply(60000, CDec(Preferences.GetValue("View.AutoRefreshMinutes")))

            Catch ex As Exception
                TimerRefresh.Interval = 750000 '-- 12.5 minutes in milliseconds
            End Try

        Else

            TimerRefresh.Enabled = False
        End If

        ' Closing the form is unconditional, so a bar that was never shown is still disposed of
        ' here.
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
    ''' The types are rebound from the task-types file before refreshing. A binding failure is
    ''' logged, and the refresh still runs.
    ''' </summary>
    Friend Sub CustomActivityAdded(ByVal activityType As Act.Framework.Activities.ActivityType)



        Try

            BindTypes(PreferencesTLP.xmlFileNameTaskTypes)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindTypes:" & PreferencesTLP.xmlFileNameTaskTypes)
        End Try

        '-- do not want to run RefreshTaskList.RefreshTaskList because it throws off the Does it loop?

        RefreshTaskListPlus()

    End Sub

    ''' <summary>
    ''' The first row of the types table whose Column2 equals the old name is deleted. Exit For
    ''' stops the enumeration once Delete has changed the collection, so any duplicates remain, and
    ''' if nothing matches nothing is removed. AcceptChanges then commits the deletion before the
    ''' types are rebound.
    ''' </summary>
    Friend Sub CustomActivityChanged(ByVal activityType As Act.Framework.Activities.ActivityType, ByVal origName As String)

        Dim dRow As System.Data.DataRow
        Dim foundRef As Boolean = False

        For Each dRow In oDSTasksTypes.Tables(0).Rows
            If dRow.Item("Column2") = origName Then
                dRow.Delete()

                Exit For
            End If

        Next
        oDSTasksTypes.Tables(0).AcceptChanges()

        '-- bind the new Type
        Try
            BindTypes(PreferencesTLP.xmlFileNameTaskTypes)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindTypes:" & PreferencesTLP.xmlFileNameTaskTypes)

        End Try

        '-- do not want to run RefreshTaskList.RefreshTaskList because it throws off the Does it loop?
        RefreshTaskListPlus()

    End Sub

    ''' <summary>
    ''' This works like the rename handler, but matches on the current activityType.Name and then
    ''' rebinds and refreshes.
    ''' </summary>
    Friend Sub CustomActivityRemoved(ByVal activityType As Act.Framework.Activities.ActivityType)

        Dim dRow As System.Data.DataRow
        Dim foundRef As Boolean = False

        For Each dRow In oDSTasksTypes.Tables(0).Rows

            If dRow.Item("Column2") = activityType.Name Then
                dRow.Delete()

                Exit For
            End If
        Next

        oDSTasksTypes.Tables(0).AcceptChanges()

        '-- bind the new Type
        Try
            BindTypes(PreferencesTLP.xmlFileNameTaskTypes)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindTypes:" & PreferencesTLP.xmlFileNameTaskTypes)

        End Try


        '-- do not want to run RefreshTaskList.RefreshTaskList because it throws off the Does it loop?
        RefreshTaskListPlus()

    End Sub

    ''' <summary>
    ''' The priorities are rebound from the priorities file and the list is refreshed. A binding
    ''' failure is logged and the refresh still runs.
    ''' </summary>
    Private Sub ActivityPriorityUpdated()

        '-- bind the new Type
        Try
            BindPriorities(PreferencesTLP.xmlFileNameTaskPriorities)

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindPriorities:" & PreferencesTLP.xmlFileNameTaskPriorities)

        End Try

        '-- do not want to run RefreshTaskList.RefreshTaskList because it throws off the Does it loop?
        RefreshTaskListPlus()

    End Sub

    ''' <summary>
    ''' First the activity's extended fields and project data are updated: the activity is tracked
    ''' into a project only for trackable types, and project totals are updated for any type. Then
    ''' the grid is updated, by rewriting the selected row in place when it shows this activity, by
    ''' only setting NeedToRefreshTaskListPlus, or by a full refresh when there is no host.
    ''' </summary>
    Friend Sub ActivityUpdateComplete(ByVal Activity As Act.Framework.Activities.IActivity)

        Dim bTrackProjects As Boolean


        Try

            '-- this is here to capture users changing the Organizer, however, it might do a double refresh as it rips through RecurrenceInstances Array

            Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivityExtendedFields(HostFramework, CType(Activity, Activity))

            ' The CType cast to Activity above throws for any other IActivity implementation. The
            ' Catch then logs the error and skips the project tracking, but the grid update in the
            ' next Try still runs.
            bTrackProjects = CBool(IIf(Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE", True, False))

            If bTrackProjects = True Then

                If Not IsNothing(EntityManagerProject) Then

                    '-- somehow this is a special case, found it in the checking of a task complete where type is an impact custom type and custom tracking is enabled.
                    If Gallanex.Common.Classes.CustomSubEntityRelations.CanTrackActivity(HostFramework, Activity.Type, odsTypesProjects) Then

                        '-- go get it and put it in the expected RootObject

                        Gallanex.Common.Classes.CustomSubEntityRelations.TrackActivityIntoProject(HostApplication, HostFramework, EntityDataMode, Activity, EntityManagerProject, Preferences)


                    End If

                    '-- this code needs to be called whether or not is in a Type tracked

                    '-- see if Project entity is on form and update Project totals
                    Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivitiesProjectTotals(HostFramework, Activity)
                End If

            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPP_UpdateActivityComplete")

        End Try

        Try

            Dim ActivityExtendedEntity As Gallanex.Common.Classes.CustomSubEntityGallanex
            Dim ProjectSubEntity As Gallanex.Common.Classes.CustomSubEntityGallanex

            If Not HostApplication Is Nothing Then


                ' Or rather than OrElse evaluates all three conditions. Unlike the delete handler,
                ' ByTime mode also counts as a visible view here.
                If HostApplication.CurrentViewName = "Act.UI.ITaskView" Or loFormFloat = True Or EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.ByTime Then


                    '-- this takes care of view Entity details, if in view then do not refresh, wait until to happens to reset the Activity Array
                    If usrGridEXActivities.GridExActivities.Row > -1 AndAlso usrGridEXActivities.GridExActivities.GetRow(usrGridEXActivities.GridExActivities.Row).DataRow.Row("ACTIVITY ActivityId").ToString() = Activity.ActivityId.ToString() Then

                        '-- these must be on the Preferences form fro users to make decisions on them
                        Dim bUseACTColorRule As Boolean = CBool(IIf(PreferencesTLP.GetValue("Use ACT's Internal Color Rules") = "TRUE", True, False))


                        Dim bPullContactsFields As Boolean = CBool(IIf(PreferencesTLP.GetValue("PullContactFields") = "TRUE", True, False))


                        ProjectSubEntity = Gallanex.Common.Classes.CustomSubEntityRelations.getProjectSubEntity(HostApplication, HostFramework, EntityDataMode, EntityManagerProject, Activity)


                        ActivityExtendedEntity = Gallanex.Common.Classes.CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, Activity, EntityManagerExtended, EntityManagerRelation)


                        ' Only the DataRow behind the current grid row is rewritten, so no row is
                        ' added or removed and the position stays where it is. The project and
                        ' extended entities are fetched here without checking the tracking
                        ' switches used by the full refresh.
                        Gallanex.Common.Classes.Activities.PopulateActivityRowGridEx(HostApplication, HostFramework, usrGridEXActivities.GridExActivities.GetRow(usrGridEXActivities.GridExActivities.Row).DataRow.Row, _
                            Activity, bUseACTColorRule, usrGridEXActivities.GridExActivities, GetDataMembersColorRule(), bPullContactsFields, ProjectSubEntity, EntityManagerProject, ActivityExtendedEntity, EntityManagerExtended, _
                             Me.RTFTextBox, Me.HourFormat, False, False)


                    End If

                Else

                    ' use this variable to re-build Activity Array

                    NeedToRefreshTaskListPlus = True
                End If


            Else


                RefreshTaskListPlus()

            End If


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPP_UpdateActivityComplete")
        End Try

    End Sub

    ''' <summary>
    ''' A delete always leads to a full refresh when the task view is current or the control is
    ''' floating. In any other view it only sets the flag, and with no host it refreshes directly.
    ''' </summary>
    Private Sub ActivityDeleteComplete(ByVal activityKey As System.Guid, ByVal startTime As Date, ByVal endTime As Date, ByVal isRecurring As Boolean)

        Try

            If Not HostApplication Is Nothing Then
                If HostApplication.CurrentViewName = "Act.UI.ITaskView" Or loFormFloat = True Then

                    '-- now go get it
                    RefreshTaskListPlus()

                Else

                    NeedToRefreshTaskListPlus = True

                End If

            Else
                RefreshTaskListPlus()
            End If


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPP_DeleteActivityComplete")
        End Try


    End Sub

    ''' <summary>
    ''' The created activity is fetched twice with different FirstInstanceRestriction values, once
    ''' for project and extended-field tracking and once for the grid row. In other views it reloads
    ''' through RefreshTaskList when the tab mode matches the current detail view, or else only sets
    ''' the flag.
    ''' </summary>
    Friend Sub ActivityCreateComplete(ByVal ActivityTemplate As Act.Framework.Activities.IActivity)

        Dim oActivity As Act.Framework.Activities.Activity
        Dim oActivityCreated As Act.Framework.Activities.Activity
        Dim bUseACTColorRule As Boolean
        Dim bPullContactsFields As Boolean
        Dim DataRow As System.Data.DataRow
        Dim ProjectSubEntity As Gallanex.Common.Classes.CustomSubEntityGallanex
        Dim ActivityExtendedEntity As Gallanex.Common.Classes.CustomSubEntityGallanex

        Try

            If Not HostApplication Is Nothing Then
                If HostApplication.CurrentViewName = "Act.UI.ITaskView" Or loFormFloat = True Then

                    oActivityCreated = Gallanex.Common.Classes.Activities.GetActivityByGuid(HostFramework, ActivityTemplate.ActivityId, CType(1, Act.Framework.Activities.FirstInstanceRestriction), True)

                    ' Extended-field and project tracking are done here only when the calendar
                    ' toolkit is not installed.
                    If Not isCalendarToolkitInstalled Then

                        Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivityExtendedFields(HostFramework, oActivityCreated)

                        If Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE" Then

                            If Not IsNothing(EntityManagerProject) Then

                                If Gallanex.Common.Classes.CustomSubEntityRelations.CanTrackActivity(HostFramework, oActivityCreated.Type, odsTypesProjects) Then

                                    Gallanex.Common.Classes.CustomSubEntityRelations.TrackActivityIntoProject(HostApplication, HostFramework, EntityDataMode, oActivityCreated, EntityManagerProject, Preferences)

                                End If

                                Gallanex.Common.Classes.CustomSubEntityRelations.UpdateActivitiesProjectTotals(HostFramework, oActivityCreated)
                            End If

                        End If

                    End If

                    ' Clearing the variable first means the null check below only reflects the
                    ' result of this second fetch.
                    oActivity = Nothing
                    oActivity = Gallanex.Common.Classes.Activities.GetActivityByGuid(HostFramework, ActivityTemplate.ActivityId, CType(2, Act.Framework.Activities.FirstInstanceRestriction), True)

                    If Not oActivity Is Nothing Then

                        bUseACTColorRule = CBool(IIf(PreferencesTLP.GetValue("Use ACT's Internal Color Rules") = "TRUE", True, False))

                        DataRow = oDSTasks.Tables("Tasks").NewRow

                        bPullContactsFields = CBool(IIf(PreferencesTLP.GetValue("PullContactFields") = "TRUE", True, False))

                        ProjectSubEntity = Gallanex.Common.Classes.CustomSubEntityRelations.getProjectSubEntity(HostApplication, HostFramework, EntityDataMode, EntityManagerProject, oActivity)

                        ActivityExtendedEntity = Gallanex.Common.Classes.CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, oActivity, EntityManagerExtended, EntityManagerRelation)

                        Gallanex.Common.Classes.Activities.PopulateActivityRowGridEx(HostApplication, HostFramework, DataRow, oActivity, bUseACTColorRule, usrGridEXActivities.GridExActivities, GetDataMembersColorRule(), bPullContactsFields, ProjectSubEntity, EntityManagerProject, _
                                                ActivityExtendedEntity, EntityManagerExtended, Me.RTFTextBox, Me.HourFormat, False, False)

                        ' The new row is appended to the bound Tasks table without a rebuild. No
                        ' Contacts child rows are added for it, even when the grid is
                        ' hierarchical.
                        oDSTasks.Tables("Tasks").Rows.Add(DataRow)

                    End If

                ElseIf EntityViewMode = Utilities.GallanexEnumorators.EntityViewMode.ByTime Then

                    ' Each tab mode reloads only when the host is showing the matching detail
                    ' view. A single call can match at most one of the three pairs.
                    If EntityTabMode = Utilities.GallanexEnumorators.EntityTabMode.Contact And HostApplication.CurrentViewName = "Act.UI.IContactDetailView" Then
                        RefreshTaskList()
                    End If

                    If EntityTabMode = Utilities.GallanexEnumorators.EntityTabMode.Company And HostApplication.CurrentViewName = "Act.UI.ICompanyDetailView" Then
                        RefreshTaskList()
                    End If

                    If EntityTabMode = Utilities.GallanexEnumorators.EntityTabMode.Group And HostApplication.CurrentViewName = "Act.UI.IGroupDetailView" Then
                        RefreshTaskList()
                    End If

                Else

                    NeedToRefreshTaskListPlus = True

                End If

            Else
                RefreshTaskListPlus()
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPP_CreateActivityComplete")
        End Try

    End Sub

    ''' <summary>
    ''' This follows the same three-way choice as the delete handler: refresh now when the task view
    ''' is current or the control is floating, set the flag otherwise, and refresh directly when
    ''' there is no host.
    ''' </summary>
    Friend Sub BroadcastActivityChangeDetected(ByVal activityTransportInfo As Act.Framework.Activities.IActivity)

        Try

            '-- this event not processed because TaskListArray does here is the difference between this and NodeActivityArray
            If Not HostApplication Is Nothing Then
                If HostApplication.CurrentViewName = "Act.UI.ITaskView" Or loFormFloat = True Then

                    '-- now go get it
                    RefreshTaskListPlus()

                Else

                    NeedToRefreshTaskListPlus = True

                End If

            Else

                RefreshTaskListPlus()
            End If


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPP_ActivityUnCleared")
        End Try

    End Sub

    ''' <summary>
    ''' An uncleared activity triggers the same refresh-or-flag choice as the broadcast handler
    ''' above.
    ''' </summary>
    Friend Sub ActivityUnCleared(ByVal activity As Act.Framework.Activities.IActivity)

        Try

            '-- this event not processed because TaskListArray does here is the difference between this and NodeActivityArray
            If Not HostApplication Is Nothing Then
                If HostApplication.CurrentViewName = "Act.UI.ITaskView" Or loFormFloat = True Then

                    '-- do this for Outlook Tasks when leaving Outlook
                    RefreshTaskListPlus()

                Else

                    NeedToRefreshTaskListPlus = True

                End If

            Else

                RefreshTaskListPlus()
            End If

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "ACTAPP_ActivityUnCleared")
        End Try

    End Sub

    Friend Sub ActivityCleared(ByVal Activity As Act.Framework.Activities.IActivity)

        '-- Surpress for Outlook tasks unable to do

    End Sub

    Friend Sub ActivityChanged(ByVal activity As Act.Framework.Activities.IActivity)


    End Sub


End Class
