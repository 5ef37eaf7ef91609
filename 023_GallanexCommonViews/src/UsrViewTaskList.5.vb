' Rebuilds the activity grid of this task-list control from a fresh activity list. First it
' prepares the grid: the Cleared column, saved group state and the current row. Next it clears the
' Tasks and Contacts tables and syncs their columns with the grid. It then picks the source of
' activities from EntityViewMode and fills one Tasks row per kept activity, plus Contacts rows
' when the grid is hierarchical. Last it rebinds the grid, applies color rules and restores the
' selection and groups. The SkipRefresh flag is raised while the rebuild runs and is cleared again
' on both normal exits.
Imports Act.Framework.Activities
Imports Act.UI
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs in fixed phases: grid setup, table reset and column sync, activity fetch, row fill,
    ''' then binding and restore. Each later phase has its own Try block, so a failure in one is
    ''' logged and the rest still run.
    ''' </summary>
    Friend Sub RefreshTaskListGridEx()
        ' Static locals keep their values between calls on the same control instance. They time
        ' the fetch phase and the fill phase separately.
        Static LastRefreshStart As Date
        Static LastRefreshEnd As Date

        LastRefreshStart = Now()

        ' MAKE SURE THE IsCleared column is visible
        If usrGridEXActivities.GridExActivities.RootTable.Columns("ACTIVITY IsCleared") Is Nothing Then
            ' Grid columns are keyed as table name, a space, then field name, so this creates the
            ' column that the lookup above found missing, under the key "ACTIVITY IsCleared".
            Gallanex.Common.GridEx.GridExFunctions.GridExColumnCreate(usrGridEXActivities.GridExActivities, CType(0, Act.Framework.Database.FieldDataType), "ACTIVITY", "IsCleared", "IsCleared", "Cleared", True)
        End If

        usrGridEXActivities.GridExActivities.RootTable.Columns("ACTIVITY IsCleared").Visible = True

        Dim tsTotalTime As TimeSpan
        Dim tsTotalTimeWithAccumulate As TimeSpan

        ' Highlight background of Cleared Activities
        Dim oColumnCleared As Janus.Windows.GridEX.GridEXColumn = usrGridEXActivities.GridExActivities.RootTable.Columns("ACTIVITY IsCleared")
        ' The user's clearing preference string is passed as is to build the format condition for
        ' cleared rows.
        Dim strPreference As String = HostFramework.Preferences.UserPreferences.GetStringValue("Scheduling/ClearingActivities")
        oColumnCleared.CompareTarget = CType(1, Janus.Windows.GridEX.ColumnCompareTarget)
        usrGridEXActivities.GridExActivities.RootTable.FormatConditions.Add(Gallanex.Common.GridEx.GridExFunctions.GridExBaseConCleared(usrGridEXActivities.GridExActivities, strPreference, oColumnCleared))

        UiPanelManager1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003

        If HostApplication Is Nothing Then
        End If

        If usrGridEXActivities Is Nothing Then Exit Sub

        ' The hierarchical flag decides later whether each activity's contacts are added as child
        ' rows.
        usrGridEXActivities.GridExActivities.Hierarchical = isHierarchical(usrGridEXActivities.GridExActivities)

        Dim tmrProgressBar As New Gallanex.Common.Utilities.TimerClass
        tmrProgressBar.StartTiming()

        TimerRefresh.Enabled = False

        ' A nonzero group count converts to True, so group state is saved only when the grid is
        ' grouped.
        If usrGridEXActivities.GridExActivities.RootTable.Groups.Count Then
            SaveGroupsState(usrGridEXActivities.GridExActivities)
        End If

        ' UpdateData runs while the grid is still bound; its data source is set to Nothing further
        ' down.
        usrGridEXActivities.GridExActivities.UpdateData()

        usrGridEXActivities.GridExActivities.ResumeLayout()

        ' Exit if you are in the process of auto-refreshing or manually refreshing
        Dim intCurrentRow As Integer = 0
        Dim intFirstRow As Integer = 0
        Try
            ' A pending SkipRefresh swallows exactly one call: the flag is cleared and nothing is
            ' rebuilt.
            If SkipRefresh Then
                SkipRefresh = False
                Exit Sub
            End If

            ' SkipRefresh is raised before BindSelectorsAll, so if the rebinding calls back into
            ' this method, that call returns at the check above.
            If BindSelectors Then
                SkipRefresh = True
                BindSelectorsAll()
                BindSelectors = False
            End If
            ' An empty date-range grid forces the same selector rebinding even when BindSelectors
            ' was not set.
            If GridEXDateRange.RowCount = 0 Then
                SkipRefresh = True
                BindSelectorsAll()
                BindSelectors = False
            End If

            ' The current row and the first visible row are kept so the user's position can be
            ' restored after the rows are rebuilt.
            intCurrentRow = usrGridEXActivities.GridExActivities.Row
            intFirstRow = usrGridEXActivities.GridExActivities.FirstRow
        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshTaskList:Setup")
        End Try

        SkipRefresh = True ' Prevent additional refreshing until we are done

        ' A new progress form is made on every refresh, owned by the host window. It is shown only
        ' when the list is large, and it is closed on both normal exits.
        oProgressBar = New frmProgressBar
        oProgressBar.Text = "I-Tasks/Activities: refreshing"
        oProgressBar.Owner = HostApplication
        Dim MousePointerSave As Cursor = Cursor.Current

        ' Make sure Sales DataSet is PROPERLY DEFINED
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Unbinding first means the rows can be cleared without the grid tracking them. It is
            ' also what lets the binding step at the end attach the refilled Tasks table.
            usrGridEXActivities.GridExActivities.DataSource = Nothing
            oDSTasks.Tables("Contacts").Rows.Clear()
            oDSTasks.Tables("Tasks").Rows.Clear()
            oDSTasks.Relations.Clear()

            If EntityManagerExtended IsNot Nothing Then
                ' Columns for the extended entity are added to the Tasks table only when its
                ' entity manager exists.
                CustomSubEntity.AddDatasetColumnsFromCustomEntityDescriptor(HostFramework, oDSTasks.Tables("Tasks"), EntityManagerExtended)
            End If

            ' Both tables are shaped to match the grid's columns before any rows are created, so
            ' the populate calls below find the columns they write.
            Gallanex.Common.Classes.Activities.SyncTasksTableWithGridEx(HostFramework, usrGridEXActivities.GridExActivities, oDSTasks, GetDataMembersColorRule())
            Gallanex.Common.Classes.Activities.SyncContactsTableWithGridEx(HostFramework, usrGridEXActivities.GridExActivities, oDSTasks, GetDataMembersColorRule())

            EntityManagerProject = CustomSubEntity.GetEntityManager(HostFramework, EntityNameProject)
            If EntityManagerProject IsNot Nothing Then
                CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, usrGridEXActivities.GridExActivities, EntityManagerProject, False, True)
                CustomSubEntity.AddDatasetColumnsFromCustomEntityDescriptor(HostFramework, oDSTasks.Tables("Tasks"), EntityManagerProject)
            End If

            If System.Reflection.Assembly.GetEntryAssembly().GetName().Version > New Version(12, 0, 0, 0) Then
                Opportunities.AddColumnsFromDescriptorsMutable(HostFramework, oDSTasks.Tables(0))
            End If

            ' DataSet.Clone copies the schema without data. The table at index 0 of the copy is
            ' renamed Invitations.
            oDSInvitations = oDSTasks.Clone()
            oDSInvitations.Tables(0).TableName = "Invitations"
            oDSInvitations.Tables("Invitations").Rows.Clear()

            usrGridEXActivities.GridExActivities.RootTable.FormatConditions.Clear()

            Dim oActivitiesList As ActivityList = Nothing
            ' Only the exact text "TRUE" turns these options on; any other value, "true" included,
            ' leaves them off.
            Dim bViewOutlookTasks As Boolean = IIf(PreferencesTLP.GetValue("Show Outlook Tasks") = "TRUE", True, False)
            Dim bUseInternalColorRules As Boolean = IIf(PreferencesTLP.GetValue("Use ACT's Internal Color Rules") = "TRUE", True, False)
            Dim strColorRuleGroup As String = GetDataMembersColorRule()
            Dim bViewTabActivity As Boolean = True
            Dim bViewTabContact As Boolean = False
            Dim bViewTabOpportunity As Boolean = False
            Dim bViewTabContactHistory As Boolean = False
            Dim bViewProject As Boolean = False
            Dim bViewExtenedEntity As Boolean = False

            ' Only visible columns count. An uppercase DataMember prefix with a trailing space
            ' picks the related data to load, so "Contact Name" sets bViewTabContact but "Contacts
            ' X" does not. The entity-name checks are case-sensitive.
            For Each oColumn As Janus.Windows.GridEX.GridEXColumn In usrGridEXActivities.GridExActivities.RootTable.Columns
                If oColumn.Visible Then
                    If oColumn.DataMember.ToUpper.StartsWith("HISTORY ") Then bViewTabContactHistory = True
                    If oColumn.DataMember.ToUpper.StartsWith("OPPORTUNITY ") Then bViewTabOpportunity = True
                    If oColumn.DataMember.ToUpper.StartsWith("CONTACT ") Then bViewTabContact = True
                    'ATTEMPT TO CALCULATE IF WE NEED TO QUERY THE PROJECTS OR NOT
                    If EntityManagerExtended IsNot Nothing Then
                        If oColumn.DataMember.Contains(EntityManagerExtended.ManagedEntity.Name) Then bViewExtenedEntity = True
                    End If
                    If EntityManagerProject IsNot Nothing Then
                        If oColumn.DataMember.Contains(EntityManagerProject.ManagedEntity.Name) Then bViewProject = True
                    End If
                End If
            Next

            Dim colBusTypes As New ArrayList
            Dim strBusType As Integer = Nothing

            ' When a case's guard fails, or no case matches, oActivitiesList stays Nothing. The
            ' grid is then rebound to the emptied tables.
            Select Case EntityViewMode
                Case GallanexEnumorators.EntityViewMode.View_Activity_List_Form
                    If LookupActivityIDs IsNot Nothing Then
                        ' Any nonzero array length converts to True.
                        If LookupActivityIDs.Length Then
                            oActivitiesList = Gallanex.Common.Classes.Activities.GetActivityListByGuids(HostFramework, LookupActivityIDs, LookupShowCleared)
                        End If
                    End If

                Case GallanexEnumorators.EntityViewMode.View_Calendar
                    ' Each lookup value must be set: both dates must differ from the default Date,
                    ' and types, priorities and user must be non-null.
                    If LookupStartDate <> Nothing And LookupEndDate <> Nothing And
                        LookupTypes IsNot Nothing And
                        LookupPriorities IsNot Nothing And
                        LookupUser IsNot Nothing Then
                        oActivitiesList = GetActivities(LookupStartDate, LookupEndDate, LookupTypes, LookupPriorities, LookupUser, LookupShowCleared, LookupShowPrivate, LookupShowOnlyTimeless)
                    End If

                Case GallanexEnumorators.EntityViewMode.View_Page_Entity_Form
                    If Not ParentEntityID = Nothing And ParentEntityName <> Nothing Then
                        oActivitiesList = CustomSubEntityRelations.getActivityList(HostFramework, EntityDataMode, Nothing, ParentEntityID, ParentEntityName, ActivityStatusMode)
                    End If

                Case GallanexEnumorators.EntityViewMode.View_Entity_Dialog
                    Select Case EntityTabMode
                        Case GallanexEnumorators.EntityTabMode.View_Content_Contact
                            oActivitiesList = GetActivitiesforContact()

                        Case GallanexEnumorators.EntityTabMode.View_Content_Company
                            oActivitiesList = GetActivitiesforCompany()

                        Case GallanexEnumorators.EntityTabMode.View_Content_Groups
                            oActivitiesList = GetActivitiesforGroup()

                        Case GallanexEnumorators.EntityTabMode.View_Content_Opportunity
                            oActivitiesList = GetActivitiesforOpportunity()

                        ' The user tab has no query, so it leaves the list empty.
                        Case GallanexEnumorators.EntityTabMode.View_Content_User

                    End Select

                Case GallanexEnumorators.EntityViewMode.View_task_List_Form
                    oActivitiesList = GetActivities()

                Case GallanexEnumorators.EntityViewMode.View_DashBoard
                    'USED BY LIST AND INTERNAL REPORTS TO GET LIST OF ACTIVITES
                    oActivitiesList = GetActivities()

                Case GallanexEnumorators.EntityViewMode.View_InternalReports
                    oActivitiesList = GetActivities()

            End Select

            ' The fetched list is also kept on the control's ActivityList property, whether or not
            ' rows are built from it.
            ActivityList = oActivitiesList

            LastRefreshEnd = Now()

            ' tsTotalTime covers setup and fetch. The start time is then reset so the final
            ' subtraction measures only the fill and restore phase.
            tsTotalTime = LastRefreshEnd.Subtract(LastRefreshStart)
            LastRefreshStart = Now()

            If oActivitiesList IsNot Nothing Then

                ' CONFIRM PROPER NUMBER OF SELECTED ACTIVITIES
                If oActivitiesList.Count > 5000 Then
                    If MessageBox.Show("There are " & oActivitiesList.Count.ToString("N0") & ". Do you want to display all these activities?",
                            "refresh", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        usrGridEXActivities.GridEXAddHandlers()
                        SkipRefresh = False
                        tmrProgressBar.StopTiming()
                        oProgressBar.Close()
                        Exit Sub
                    End If
                End If
                ' Setup ProgTress Bar
                Dim iMaxRows As Integer = 1000
                ' Project lookups run once per activity, so with project columns shown the bar
                ' appears above 100 activities instead of 1000. For example, 500 activities show
                ' the bar only when project columns are visible.
                If bViewProject Then
                    iMaxRows = 100
                End If

                If oActivitiesList.Count > iMaxRows Then
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 1
                    oProgressBar.ProgressBar1.Maximum = oActivitiesList.Count
                    oProgressBar.Show()
                    oProgressBar.Refresh()
                    oProgressBar.TopMost = True
                End If

                For Each varActivity As Activity In oActivitiesList
                    ' The bar is stepped only when it was shown above; for small lists it stays
                    ' hidden and is skipped.
                    If oProgressBar.Visible Then oProgressBar.ProgressBar1.PerformStep() : oProgressBar.Refresh()

                    Dim bOk As Boolean = True
                    If bViewOutlookTasks = False Then
                        ' With Outlook tasks hidden, only activities whose SourceId equals the
                        ' enum value 0 are kept.
                        bOk = varActivity.SourceId = CType(0, ActivityRecordSource)
                    End If
                    If bOk Then
                        Dim oRowTask As DataRow
                        Dim bUnknownAttendeePermitted As Boolean = True
                        ' On the entity page form, activities with a nonzero InvitationStatus get
                        ' no row.
                        If EntityViewMode = GallanexEnumorators.EntityViewMode.View_Page_Entity_Form And varActivity.InvitationStatus <> 0 Then
                            ' DO NOT ADD ACTIVIER IF EVENT IS MISSING ACTIVATION PROPERLY
                            bUnknownAttendeePermitted = False
                        End If
                        If bUnknownAttendeePermitted Then
                            ' Populate Task Row List
                            oRowTask = oDSTasks.Tables("Tasks").NewRow
                            Dim oProject As CustomSubEntityGallanex = Nothing
                            If bViewProject Then
                                ' The project and extended-entity lookups run only when their
                                ' columns are visible; otherwise Nothing is passed on to the
                                ' populate call.
                                oProject = CustomSubEntityRelations.getProjectSubEntity(HostApplication, HostFramework, EntityDataMode, EntityManagerProject, EntityManagerRelation, varActivity)
                            End If
                            Dim oEntityExtended As CustomSubEntityGallanex = Nothing
                            If bViewExtenedEntity Then
                                oEntityExtended = CustomSubEntityRelations.setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, varActivity, EntityManagerExtended, EntityManagerRelation)
                            End If
                            Gallanex.Common.Classes.Activities.PopulateActivityRowGridEx(HostApplication, HostFramework, oRowTask, varActivity, bUseInternalColorRules, usrGridEXActivities.GridExActivities, strColorRuleGroup, bViewTabContact, oProject, EntityManagerProject, oEntityExtended, EntityManagerExtended, RTFTextBox, HourFormat, bViewTabOpportunity, bViewTabContactHistory)
                            ' Add Tasks Row To List
                            oDSTasks.Tables("Tasks").Rows.Add(oRowTask)

                            ' Contacts List
                            If usrGridEXActivities.GridExActivities.Hierarchical Then
                                ' One child row is added per activity contact, keyed by the
                                ' parent's ActivityId. AcceptChanges after each add marks the new
                                ' rows as unchanged.
                                For Each oActivityContact As ActivityContact In varActivity.ActivityContacts
                                    Dim oRowContact As DataRow = oDSTasks.Tables("Contacts").NewRow
                                    Gallanex.Common.Classes.Activities.PopulateContactRowGridEx(HostApplication, HostFramework, oRowContact, oActivityContact, varActivity.ActivityId, usrGridEXActivities.GridExActivities, strColorRuleGroup, bViewTabContact)
                                    oDSTasks.Tables("Contacts").Rows.Add(oRowContact)
                                    oDSTasks.Tables("Contacts").AcceptChanges()
                                Next
                            End If
                        End If
                    End If

                Next
            End If

        Catch ex As Exception

            ' Any exception during the fetch or fill is logged, and the method goes on to bind
            ' whatever rows were added before it.
            LogError.Write(ex, "RefreshTaskList:dtGridEx.Rows.Add")

        End Try

        Try
            ' Binds only when the data source is still empty, which is the case after it was
            ' cleared above.
            If usrGridEXActivities.GridExActivities.DataSource Is Nothing Then usrGridEXActivities.GridExActivities.SetDataBinding(oDSTasks.Tables("Tasks"), "")
        Catch ex As Exception
            LogError.Write(ex, "RefreshTaskList:usrGridExTasks.GridEX_Tasks:SetDataBinding")
        End Try

        Try
            BindColorsGridEx(PreferencesTLP.xmlFileNameColorRules, True)
        Catch ex As Exception
            LogError.Write(ex, "BindColors:" & PreferencesTLP.xmlFileNameColorRules)
        End Try

        Try
            ' A hidden control gets its selection cleared and is then made visible. A visible one
            ' has its previous row restored.
            If Me.Visible = False Then
                usrGridEXActivities.GridExActivities.SelectedItems.Clear()
            Else
                ' Pick newly added/updated row to display its details
                If usrGridEXActivities.GridExActivities.RowCount <> 0 Then
                    ' The row is clamped to the new count. For example, with row 40 remembered and
                    ' 30 rows now, row 29 is selected and FirstRow is left unchanged.
                    If intCurrentRow > usrGridEXActivities.GridExActivities.RowCount - 1 Then
                        usrGridEXActivities.GridExActivities.Row = usrGridEXActivities.GridExActivities.RowCount - 1
                    Else
                        ' A remembered value of -1 becomes 0, so the first row is selected and
                        ' scrolled to.
                        usrGridEXActivities.GridExActivities.Row = IIf(intCurrentRow > -1, intCurrentRow, 0)
                        usrGridEXActivities.GridExActivities.FirstRow = IIf(intFirstRow > -1, intFirstRow, 0)
                    End If
                End If
            End If
            If Me.Visible = False Then
                Me.Visible = True
            End If

        Catch ex As Exception
            LogError.Write(ex, "RefreshTaskList:Me.Visible")
        End Try

        ' Restore runs on every completed refresh, even when no groups were saved at the start.
        RestoreGroupsState(usrGridEXActivities.GridExActivities)
        RefreshStatusPanel()

        SkipRefresh = False

        ' Handlers are added again and SkipRefresh is cleared only after the rows, colors and
        ' selection are in place.
        usrGridEXActivities.GridEXAddHandlers()
        Cursor.Current = MousePointerSave
        tmrProgressBar.StopTiming()

        ' TotalTime is divided by 1000, and CInt rounds half to even, so 2500 gives 2.5, which is
        ' stored as 2, while 3500 is stored as 4.
        TaskListLastRefreshTime = CInt(tmrProgressBar.TotalTime / 1000)

        oProgressBar.Close()

        LastRefreshEnd = Now
        ' Measures the time from the end of the fetch to this point, covering the row fill,
        ' binding and restore.
        tsTotalTimeWithAccumulate = LastRefreshEnd.Subtract(LastRefreshStart)

    End Sub

End Class
