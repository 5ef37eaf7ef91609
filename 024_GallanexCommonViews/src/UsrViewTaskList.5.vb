' Rebuilds the task list's activities grid from scratch. It saves the grid's group state, fetches
' activities from the source chosen by the view mode, and fills a Tasks table, plus a child
' Contacts table when the grid is hierarchical. It then rebinds the grid, reapplies the color
' rules, restores the selection and grouping, and re-arms the auto-refresh timer. A shared
' SkipRefresh flag makes any call that arrives during a rebuild return at once. Static timestamps
' split the elapsed time into load and formatting parts, which can be shown in the form caption.
Imports System.IO

Imports Act.Framework.Activities

Imports Gallanex.Common.Utilities.GallanexEnumorators

Imports Gallanex.Common.Classes

Imports Act.Framework.CustomEntities

Imports Gallanex.Common.Utilities

Imports Gallanex.Common.Data

Imports System.Reflection

Imports System.Xml

Imports System.Runtime.InteropServices

Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl

#Region " Properties "

#End Region
#Region " Methods "

    Friend Sub RefreshTaskListGridEx()
        ' Static locals keep their values between calls; dteOpEnd is stamped at entry and serves
        ' as the start mark for load_time.
        Static dteOpBeg As DateTime
        Static dteOpEnd As DateTime
        dteOpEnd = Now
        Me.UiPanelManager1.VisualStyle = Janus.Windows.UI.Dock.PanelVisualStyle.Office2003
        ' The hierarchy setting is recomputed on every refresh and later decides whether child
        ' contact rows are built for each activity.
        usrGridEXActivities.GridExActivities.Hierarchical = Me.isHierarchical(usrGridEXActivities.GridExActivities)


        Dim load_time As TimeSpan
        Dim formatting_time As TimeSpan
        Dim t As New TimerClass
        t.StartTiming()
        ' The timer stays off during the rebuild so an auto refresh cannot fire mid-way; it is
        ' switched back on near the end only when the AutoRefresh preference is TRUE.
        Me.TimerRefresh.Enabled = False
        ' Group state is captured while the old data is still bound and is reapplied by
        ' RestoreGroupsState after the new binding.
        If Me.usrGridEXActivities.GridExActivities.RootTable.Groups.Count <> 0 Then
            SaveGroupsState(Me.usrGridEXActivities.GridExActivities)
        End If

        ' Pending grid edits are committed before the data source is dropped and the tables are
        ' cleared.
        Me.usrGridEXActivities.GridExActivities.UpdateData()
        Me.usrGridEXActivities.GridExActivities.ResumeLayout()

        Dim intSelectedRow As Integer = 0
        Dim intFirstRow As Integer = 0
        Try
            ' If this call arrives while the flag is set, as can happen during BindSelectorsAll or
            ' the rebuild below, it clears the flag and returns without touching the data.
            If SkipRefresh = True Then
                SkipRefresh = False
                Exit Sub
            End If
            If Me.BindSelectors = True Then
                SkipRefresh = True
                BindSelectorsAll()
                Me.BindSelectors = False
            End If
            ' An empty date range selector also forces the selectors to be rebound, even when
            ' BindSelectors is False.
            If Me.GridEXDateRange.RowCount = 0 Then
                SkipRefresh = True
                BindSelectorsAll()
                Me.BindSelectors = False
            End If

            ' The current row and first visible row are remembered here and restored after
            ' rebinding; both stay 0 if setup throws.
            intSelectedRow = usrGridEXActivities.GridExActivities.Row
            intFirstRow = usrGridEXActivities.GridExActivities.FirstRow

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshTaskList:Setup")
        End Try

        ' The flag stays set for the whole rebuild and is cleared only at the end, or on the
        ' cancel path for large lists.
        SkipRefresh = True

        oProgressBar = New Gallanex.Common.Utilities.frmProgressBar
        oProgressBar.Text = "Impact - Task List Plus: refreshing"
        oProgressBar.Owner = HostApplication


        Dim oldCursor As System.Windows.Forms.Cursor = Cursor.Current


        Try
            Cursor.Current = Cursors.WaitCursor
            ' The grid is unbound here; the binding step further down rebinds only if DataSource
            ' is still Nothing.
            usrGridEXActivities.GridExActivities.DataSource = Nothing


            ' Rows and relations are cleared, but the table columns are kept; the calls below
            ' extend them to match the current grid layout and entities.
            oDSTasks.Tables("Contacts").Rows.Clear()
            oDSTasks.Tables("Tasks").Rows.Clear()
            oDSTasks.Relations.Clear()

            If Not EntityManagerExtended Is Nothing Then
                'extended object columns for the activities
                Gallanex.Common.Classes.CustomSubEntity.AddDatasetColumnsFromCustomEntityDescriptor(Me.HostFramework, oDSTasks.Tables("Tasks"), EntityManagerExtended)

            End If

            Activities.SyncTasksTableWithGridEx(Me.HostFramework, Me.usrGridEXActivities.GridExActivities, Me.oDSTasks, GetDataMembersColorRule)

            Activities.SyncContactsTableWithGridEx(Me.HostFramework, usrGridEXActivities.GridExActivities, oDSTasks, GetDataMembersColorRule)


            'Project fields
            EntityManagerProject = Gallanex.Common.Classes.CustomSubEntity.GetEntityManager(Me.HostFramework, Me.EntityNameProject)

            ' The project entity manager is looked up again on every refresh; when one exists, its
            ' fields become both grid columns and Tasks table columns.
            If Not EntityManagerProject Is Nothing Then
                Gallanex.Common.Classes.CustomSubEntity.AddColumnsFromFieldDescriptors(Me.HostFramework, Me.usrGridEXActivities.GridExActivities, EntityManagerProject, False, True)
                Gallanex.Common.Classes.CustomSubEntity.AddDatasetColumnsFromCustomEntityDescriptor(Me.HostFramework, Me.oDSTasks.Tables("Tasks"), EntityManagerProject)

            End If

            ' Opportunity columns are added to the dataset's first table only when the entry
            ' assembly's version is above 12.0.0.0.
            If Assembly.GetEntryAssembly.GetName.Version > New Version(12, 0, 0, 0) Then
                Gallanex.Common.Classes.Opportunities.AddColumnsFromDescriptorsMutable(Me.HostFramework, Me.oDSTasks.Tables(0))
            End If

            'invitations

            Me.oDSInvitations = Me.oDSTasks.Clone
            ' Clone copies the schema without rows, so the invitations table gets the same columns
            ' that were just added to the first table.
            Me.oDSInvitations.Tables(0).TableName = "Invitations"
            Me.oDSInvitations.Tables("Invitations").Rows.Clear()

            'Clear all formatting conditions
            Me.usrGridEXActivities.GridExActivities.RootTable.FormatConditions.Clear()

            'Get the activities recordset
            Dim oACTActivities As ActivityList
            oACTActivities = Nothing

            ' Preferences are compared to the exact string "TRUE"; any other value, including
            ' "true" or an empty value, yields False.
            Dim bShowOutlookTasks As Boolean = (IIf(Me.PreferencesTLP.GetValue("Show Outlook Tasks") = "TRUE", True, False))
            Dim bUseHostColorRules As Boolean = (IIf(Me.PreferencesTLP.GetValue("Use ACT's Internal Color Rules") = "TRUE", True, False))
            Dim strDataMembersColorRules As String = Me.GetDataMembersColorRule
            Dim bSortDataAlready As Boolean = True

            Dim bOpportunityHistory As Boolean = False
            Dim bOpportunityBudget As Boolean = False

            Dim bExtObject As Boolean = False
            Dim bCustFields As Boolean = False
            Dim oOLVColumn As GridEXColumn
            Dim bHasConactColumn As Boolean = False

            ' Only visible columns are scanned. Their DataMember prefixes decide which optional
            ' data is loaded per row: a visible "History Regarding" becomes "HISTORY REGARDING"
            ' and turns on history loading, while hidden columns trigger nothing.
            For Each oOLVColumn In usrGridEXActivities.GridExActivities.RootTable.Columns
                If oOLVColumn.Visible Then

                    If oOLVColumn.DataMember.ToUpper.StartsWith("HISTORY ") Then bOpportunityHistory = True

                    If oOLVColumn.DataMember.ToUpper.StartsWith("OPPORTUNITY ") Then bOpportunityBudget = True

                    If oOLVColumn.DataMember.ToUpper.StartsWith("CONTACT ") Then bHasConactColumn = True

                    If Not EntityManagerExtended Is Nothing Then
                        ' Contains is case-sensitive, so the entity name must appear in the
                        ' DataMember with matching case.
                        If oOLVColumn.DataMember.Contains(EntityManagerExtended.ManagedEntity.Name) Then bExtObject = True

                    End If

                    If Not EntityManagerProject Is Nothing Then
                        If oOLVColumn.DataMember.Contains(EntityManagerProject.ManagedEntity.Name) Then bCustFields = True

                    End If

                End If

            Next

            Dim SearchClauses As New ArrayList
            Dim intRowsCount As Int32 = 0
            ' Each view mode chooses its own source. If a mode's lookup values are missing,
            ' oACTActivities stays Nothing, no rows are built, and the emptied tables are still
            ' bound.
            Select Case EntityViewMode
                Case EntityViewMode.Activities
                    If Not Me.LookupActivityIDs Is Nothing Then

                        ' An empty ID array is treated like a missing one, and no activities are
                        ' fetched.
                        If Me.LookupActivityIDs.Length <> 0 Then
                            oACTActivities = Gallanex.Common.Classes.Activities.GetActivityListByGuids(Me.HostFramework, Me.LookupActivityIDs, Me.LookupShowCleared)

                        End If
                    End If


                Case EntityViewMode.ViewActivities
                    ' Every condition is evaluated because And does not short-circuit; all five
                    ' lookup values must be set. An unset date equals Nothing (DateTime.MinValue).
                    If (Me.LookupStartDate <> Nothing) And _
                        Me.LookupEndDate <> Nothing And Not Me.LookupTypes Is Nothing And Not Me.LookupPriorities Is Nothing And Not Me.LookupUser Is Nothing Then

                        oACTActivities = GetActivities(Me.LookupStartDate, Me.LookupEndDate, Me.LookupTypes, Me.LookupPriorities, Me.LookupUser, Me.LookupShowCleared, Me.LookupShowPrivate, Me.LookupShowOnlyTimeless)

                    End If


                Case EntityViewMode.EntityView
                    If Me.ParentEntityID <> Nothing And _
                        Me.ParentEntityName <> Nothing Then

                        oACTActivities = CustomSubEntityRelations.getActivityList(Me.HostFramework, Me.EntityDataMode, Nothing, Me.ParentEntityID, Me.ParentEntityName, Me.ActivityStatusMode)
                    End If


                ' GridView, MyPlusView, MyPlusTeamView and MyReports all use the parameterless
                ' GetActivities.
                Case EntityViewMode.GridView
                    oACTActivities = GetActivities()


                Case EntityViewMode.TabView
                    Select Case Me.EntityTabMode
                        Case EntityTabMode.Contacts
                            oACTActivities = GetActivitiesforContact()

                        Case EntityTabMode.Companies
                            oACTActivities = GetActivitiesforCompany()

                        Case EntityTabMode.Groups
                            oACTActivities = GetActivitiesforGroup()

                        Case EntityTabMode.Opportunities
                            oACTActivities = GetActivitiesforOpportunity()

                    End Select

                Case EntityViewMode.MyPlusView
                    oACTActivities = GetActivities()

                Case EntityViewMode.MyPlusTeamView
                    oACTActivities = GetActivities()

                Case EntityViewMode.MyReports
                    oACTActivities = GetActivities()

            End Select

            ' load_time covers the span from method entry to here. dteOpEnd is then reset so that
            ' formatting_time measures from here to the end.
            dteOpBeg = Now
            load_time = dteOpBeg.Subtract(dteOpEnd)
            dteOpEnd = Now

            If oACTActivities Is Nothing = False Then

                ' Above 5000 activities the user is asked to confirm, with No as the default.
                ' Answering No restores the grid handlers, clears the flag, closes the progress
                ' bar and returns with the grid left unbound.
                If oACTActivities.Count > 5000 Then

                    If MessageBox.Show("There are " & CStr(oACTActivities.Count.ToString("N0")) & ". Do you want to diaplsy all these activities?", "refresh", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                        Me.usrGridEXActivities.GridEXAddHandlers()
                        SkipRefresh = False
                        t.StopTiming()
                        oProgressBar.Close()
                        Exit Sub
                    End If
                End If

                ' The progress bar appears above 1000 activities, or above 100 when project fields
                ' are visible, since each row then needs an extra sub-entity lookup. For example,
                ' 500 activities show it only if bCustFields is set.
                Dim lngProgressCount As Int32 = 1000
                If bCustFields = True Then lngProgressCount = 100
                If oACTActivities.Count > lngProgressCount Then
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 1

                    oProgressBar.ProgressBar1.Maximum = oACTActivities.Count
                    oProgressBar.Show()
                    oProgressBar.Refresh()
                    oProgressBar.TopMost = True

                End If
                For Each oACTActivity As Act.Framework.Activities.Activity In oACTActivities
                    If oProgressBar.Visible Then
                        oProgressBar.ProgressBar1.PerformStep()
                        oProgressBar.Refresh()
                    End If

                    'Create a new dtGridEx Row
                    Dim bAddToDt As Boolean = True

                    ' With Outlook tasks turned off, only activities whose source is LocalData are
                    ' kept.
                    If bShowOutlookTasks = False Then
                        If oACTActivity.SourceId <> ActivityRecordSource.LocalData Then
                            bAddToDt = False
                        End If

                    End If

                    If bAddToDt = True Then

                        Dim bAddFilteredToTab As Boolean = True

                        ' In EntityView, any activity with an invitation status set is left out of
                        ' the table.
                        If EntityViewMode = EntityViewMode.EntityView And (oACTActivity.InvitationStatus <> ActivityInvitationStatus.NotSet) Then bAddFilteredToTab = False

                        If bAddFilteredToTab Then


                            Dim drTempTasks As DataRow
                            drTempTasks = oDSTasks.Tables("Tasks").NewRow
                            Dim oTempSubEntity As Gallanex.Common.Classes.CustomSubEntityGallanex = Nothing
                            ' Project and extended sub-entities are fetched per activity only when
                            ' their columns are visible, which keeps large lists cheaper to load.
                            If bCustFields = True Then oTempSubEntity = CustomSubEntityRelations.getProjectSubEntity(Me.HostFramework, Me.EntityDataMode, Me.EntityManagerProject, oACTActivity)
                            Dim oExtendedEntity As CustomSubEntityGallanex = Nothing
                            If bExtObject = True Then
                                oExtendedEntity = CustomSubEntityRelations.setActivityExtenedEntity(Me.HostFramework, Me.EntityDataMode, oACTActivity, Me.EntityManagerExtended, Me.EntityManagerRelation)
                            End If

                            ' The row is filled using the flags computed above, so history, budget
                            ' and contact data are gathered only when the grid shows them.
                            Activities.PopulateActivityRowGridEx(Me.HostFramework, drTempTasks, oACTActivity, bUseHostColorRules, Me.usrGridEXActivities.GridExActivities, strDataMembersColorRules, bHasConactColumn, oTempSubEntity, Me.EntityManagerProject, oExtendedEntity, Me.EntityManagerExtended, RTFTextBox, HourFormat, bOpportunityBudget, bOpportunityHistory)
                            oDSTasks.Tables("Tasks").Rows.Add(drTempTasks)


                            If usrGridEXActivities.GridExActivities.Hierarchical Then
                                'Add all the contact info if needed
                                Dim drTempContacts As DataRow
                                ' Each activity contact becomes a Contacts row keyed by the parent
                                ' ActivityId. AcceptChanges after each add marks the row as
                                ' unchanged.
                                For Each oACTContact As ActivityContact In oACTActivity.ActivityContacts

                                    drTempContacts = oDSTasks.Tables("Contacts").NewRow
                                    Activities.PopulateContactRowGridEx(Me.HostFramework, drTempContacts, oACTContact, oACTActivity.ActivityId, Me.usrGridEXActivities.GridExActivities, strDataMembersColorRules, bHasConactColumn)
                                    oDSTasks.Tables("Contacts").Rows.Add(drTempContacts)
                                    oDSTasks.Tables("Contacts").AcceptChanges()
                                Next

                            End If

                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' A failure while loading is logged and control moves on to binding; rows added before
            ' the failure stay in the table.
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshTaskList:dtGridEx.Rows.Add")

        End Try

        Try
            If Not Me.usrGridEXActivities.GridExActivities.DataSource Is Nothing = True Then Exit Try
            ' The Tasks table is bound with an empty data member, so the grid's root table shows
            ' the Tasks rows.
            usrGridEXActivities.GridExActivities.SetDataBinding(Me.oDSTasks.Tables("Tasks"), "")

        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshTaskList:usrGridExTasks.GridEX_Tasks:SetDataBinding")

        End Try


        Try


            ' Color rules are reloaded from their XML file because all format conditions were
            ' cleared before loading.
            Me.BindColorsGridEx(Me.PreferencesTLP.xmlFileNameColorRules, True)




        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "BindColors:" & Me.PreferencesTLP.xmlFileNameColorRules)

        End Try

        Try
            ' A hidden control just loses its selection. A visible one gets its row clamped: a
            ' saved row 12 with only 8 rows selects row 7 and leaves FirstRow unchanged, and a
            ' negative index becomes 0.
            If Me.Visible = False Then
                usrGridEXActivities.GridExActivities.SelectedItems.Clear()

            Else
                If usrGridEXActivities.GridExActivities.RowCount <> 0 Then
                    If intSelectedRow > usrGridEXActivities.GridExActivities.RowCount - 1 Then
                        usrGridEXActivities.GridExActivities.Row = usrGridEXActivities.GridExActivities.RowCount - 1
                    Else
                        usrGridEXActivities.GridExActivities.Row = IIf((intSelectedRow > -1), intSelectedRow, 0)
                        usrGridEXActivities.GridExActivities.FirstRow = IIf((intFirstRow > -1), intFirstRow, 0)
                    End If

                End If
            End If
            If Me.Visible = False Then Me.Visible = True


        Catch ex As Exception
            Gallanex.Common.Utilities.LogError.Write(ex, "RefreshTaskList:Me.Visible")

        End Try

        ' Grouping state is reapplied only after the new data is bound.
        RestoreGroupsState(Me.usrGridEXActivities.GridExActivities)

        RefreshStatusPanel()
        ' The flag is cleared here so later refresh requests run normally, and the grid handlers
        ' are attached again.
        SkipRefresh = False
        Me.usrGridEXActivities.GridEXAddHandlers()
        Cursor.Current = oldCursor


        t.StopTiming()
        ' The timer's total is divided by 1000 and rounded by CInt before being stored.
        Me.TaskListLastRefreshTime = CInt(t.TotalTime / 1000)

        If PreferencesTLP.GetValue("TaskList.AutoRefresh") = "TRUE" Then
            Me.TimerRefresh.Enabled = True
            Try
                ' The preference holds minutes, so "5" gives 300000 and "0.5" gives 30000. A value
                ' CDec cannot parse falls back to 750000, which is 12.5 minutes.
                Me.TimerRefresh.Interval = CInt(60000 * CDec(PreferencesTLP.GetValue("TaskList.AutoRefreshMinutes")))
            Catch ex As Exception
                TimerRefresh.Interval = 750000

            End Try

        Else
            Me.TimerRefresh.Enabled = False
        End If

        oProgressBar.Close()

        dteOpBeg = Now
        ' formatting_time covers the span from the end of loading to now.
        formatting_time = dteOpBeg.Subtract(dteOpEnd)

        Try
            ' The timing appears only when the error display file exists. Any existing " : "
            ' suffix is replaced rather than appended, so "Task List : 3.20 seconds" becomes "Task
            ' List : 1.75 seconds", and failures here are ignored.
            If IO.File.Exists(LogError.DisplayErrorsFileName) = True Then
                If Not Me.FindForm Is Nothing Then
                    If Not Me.FindForm.Text.IndexOf(" : ") = -1 Then
                        Me.FindForm.Text = Me.FindForm.Text.Substring(0, Me.FindForm.Text.IndexOf(" : ")) & " : " & (load_time.TotalSeconds + formatting_time.TotalSeconds).ToString("n2") & " seconds"
                    Else
                        Me.FindForm.Text = Me.FindForm.Text & " : " & (load_time.TotalSeconds + formatting_time.TotalSeconds).ToString("n2") & " seconds"
                    End If

                End If


            End If


        Catch ex As Exception

        End Try


    End Sub


#End Region





End Class
