' Rebuilds the task list grid from the activity collection held in AryActivities. Each call clears
' the Tasks and Contacts tables of oDSTasks, optionally links them through a parent-child
' relation, and fills one Tasks row per shown activity plus one Contacts row per activity contact.
' It then rebinds the grid, reapplies color rules, restores the earlier row and scroll position,
' and arms the auto-refresh timer. The SkipRefresh flag is shared across calls and suppresses
' nested refreshes while a rebuild or selector binding is under way. The remaining functions map
' the selected date range to an annual-event contact query, or fetch activity lists for the
' current contact, company or group using the same preference flags.
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Activities
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.IO
Imports Gallanex.Common.Utilities.Files
Imports Gallanex.Common.Utilities.Strings
Imports Gallanex.Common.Utilities.General
Imports Gallanex.Common.Data
Imports Gallanex.Common.Declarations
Imports Gallanex.Common.ExportEngine
Imports Gallanex.Common.ImportEngine
Imports Gallanex.Common.Reporting
Imports Gallanex.Common.UI
Imports Gallanex.Common.GridEx
Imports DevExpress.XtraReports.UI
Imports System.Drawing.Printing
Imports Act.Framework
Imports Act.Framework.Activities
Imports Act.Framework.Contacts
Imports Act.Framework.Lookups
Imports Act.Shared.Collections
Imports Janus.Windows.GridEX
Imports Gallanex.Common.WebService
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Dashboards
Imports System
Imports System.Data
Imports System.Windows.Forms
Imports Act.UI

Partial Public Class UsrViewTaskList
    Inherits System.Windows.Forms.UserControl



#Region " Windows Form Designer generated code "

#End Region


    ' Results


    Friend Sub RefreshTaskListArray()

        ' The hierarchy flag is decided first because the relation setup and the per-activity
        ' contact rows further down both branch on it.
        usrGridEXActivities.GridExActivities.Hierarchical = isHierarchical(usrGridEXActivities.GridExActivities)

        usrGridEXActivities.GridExActivities.UpdateData()
        usrGridEXActivities.GridExActivities.ResumeLayout()


        ' Both positions default to 0 and keep that value if the setup block throws before they
        ' are read, so the grid then returns to the top.
        Dim currentRow As Integer = 0
        Dim currentFirstRow As Integer = 0
        Try
            ' A call made while SkipRefresh is set is consumed here and clears the flag. The flag
            ' is raised before BindSelectorsAll and again for the rebuild, so a nested call
            ' started during those steps returns here instead of rebuilding a second time.
            If SkipRefresh Then
                SkipRefresh = False
                Exit Sub
            End If

            If BindSelectors = True Then
                SkipRefresh = True
                BindSelectorsAll()
                BindSelectors = False
            End If

            ' An empty date range grid also forces a selector bind, even when BindSelectors was
            ' already False, so GetEvents has a range row to select.
            If GridEXDateRange.RowCount = 0 Then
                SkipRefresh = True
                BindSelectorsAll()
                BindSelectors = False
            End If

            ' These must be after the datea filter is set above
            currentRow = usrGridEXActivities.GridExActivities.Row
            currentFirstRow = usrGridEXActivities.GridExActivities.FirstRow
        Catch ex As Exception
            LogError.Write(ex, "RefreshTaskList:Setup")
        End Try
        ' SkipRefresh stays True for the whole rebuild and is only cleared near the end. The early
        ' exit above happens before the progress form is created.
        SkipRefresh = True
        oProgressBar = New frmProgressBar
        oProgressBar.Text = "I-Tasks/Activities: refreshing"
        oProgressBar.Owner = HostApplication

        ' The caller's cursor is saved here and restored after the rebuild, even when population
        ' fails.
        Dim hold As Cursor = Cursor.Current
        Try
            Cursor.Current = Cursors.WaitCursor
            ' The grid is unbound before its tables are emptied. Because DataSource is left as
            ' Nothing, the binding step after population rebinds it to the Tasks table.
            usrGridEXActivities.GridExActivities.DataSource = Nothing

            oDSTasks.Tables("Contacts").Rows.Clear()
            oDSTasks.Tables("Tasks").Rows.Clear()

            ' Relations are dropped on every call and recreated only in hierarchical mode, so a
            ' flat grid never carries a stale relation.
            oDSTasks.Relations.Clear()
            ' 09/23/2013 changed below to use the ActivityId vs the index 0
            If usrGridEXActivities.GridExActivities.Hierarchical = True Then
                ' Each Tasks row's ActivityId is the parent key, and each Contacts row's ParentID
                ' is the child key. Passing False creates no constraints, so the relation itself
                ' enforces no key rules.
                Dim oDataRelation = New DataRelation("ParenttoChild", oDSTasks.Tables("Tasks").Columns("ACTIVITY ActivityId"), oDSTasks.Tables("Contacts").Columns("ParentID"), False)
                ' 09/23/2013 changed above to use the ActivityId vs the index 0
                oDSTasks.Relations.Add(oDataRelation)
                ' The first child table finds its rows through the relation name, so the name must
                ' match the one used when the relation is created.
                usrGridEXActivities.GridExActivities.RootTable.ChildTables(0).DataMember = "ParenttoChild"
            End If


            ' Table schemas are synchronized with the grid before any row is created, and the
            ' project and extended entity columns are added after that.
            SyncTasksTableWithGridEx(HostFramework, usrGridEXActivities.GridExActivities, oDSTasks, GetDataMembersColorRule)
            SyncContactsTableWithGridEx(HostFramework, usrGridEXActivities.GridExActivities, oDSTasks, GetDataMembersColorRule)
            ' The project entity manager is looked up again on each refresh. When it is Nothing,
            ' no project columns are added, and the same Nothing manager is passed on to the
            ' per-row helpers.
            EntityManagerProject = CustomSubEntity.GetEntityManager(HostFramework, EntityNameProject)

            If EntityManagerProject IsNot Nothing Then
                CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, usrGridEXActivities.GridExActivities, EntityManagerProject, False, False)
            End If

            ' 09/04/2011 added the one below to add the extended entity fields to the schema
            ' 04/30/2012 added the one below to add the extended entity fields to the schema
            ' 05/02/2023 added IF statement for testing once agian
            If EntityManagerExtended IsNot Nothing Then
                CustomSubEntity.AddColumnsFromFieldDescriptors(HostFramework, usrGridEXActivities.GridExActivities, EntityManagerExtended, False, False)
            End If

            ' From, showcontacts carried over here
            oDSInvitations = oDSTasks.Clone
            oDSInvitations.Tables(0).TableName = "Invitations"
            oDSInvitations.Tables("Invitations").Rows.Clear()


            ' Existing format conditions are removed here, and color rules are bound again after
            ' the data binding below.
            usrGridEXActivities.GridExActivities.RootTable.FormatConditions.Clear()

            ' Get these ones only
            Dim fClearTasks As Boolean = IIf(PreferencesTLP.GetValue("Show Outlook Tasks") = "TRUE", True, False)
            Dim bInternalColorRules As Boolean = IIf(PreferencesTLP.GetValue("Use ACT's Internal Color Rules") = "TRUE", True, False)
            Dim fCustomizePullContact As Boolean = IIf(PreferencesTLP.GetValue("PullContactFields") = "TRUE", True, False)
            Dim ColorDataMembers As String = GetDataMembersColorRule()
            Dim bItemsAdded As Boolean = True
            Dim contactGuidList = New ArrayList
            Dim contactGuid As Integer = Nothing
            ' *************************************** Start of Activity Sync
            If AryActivities.Count <> 0 Then
                ' This switch is read per database, because the key is prefixed with the current
                ' database name. When it is on, the progress threshold drops to 100 and each
                ' activity also gets a project sub-entity lookup.
                Dim fSetting As Boolean = IIf(Preferences.GetValue(HostFramework.CurrentDatabase & ".ActivityTracking.Switch") = "TRUE", True, False)
                Dim bUseExtended As Boolean = IIf(PreferencesTLP.GetValue("ExtendedFields.Switch") = "TRUE", True, False)

                ' Extended fields are loaded when the preference is on, and also when any visible
                ' column's DataMember contains the extended entity's name.
                If Not Me.EntityManagerExtended Is Nothing Then
                    For Each oColumn As GridEXColumn In usrGridEXActivities.GridExActivities.RootTable.Columns
                        If oColumn.Visible = True Then
                            If oColumn.DataMember.Contains(EntityManagerExtended.ManagedEntity.Name) Then
                                bUseExtended = True
                                Exit For
                            End If
                        End If
                    Next
                End If
                ' The progress form is shown only above the limit. For example, 150 activities
                ' show it when tracking is on (150 > 100) but not when it is off (150 ≤ 1000). The
                ' bar runs from 1 to the activity count.
                Dim iLimit As Integer = 1000
                If fSetting Then iLimit = 100
                If AryActivities.Count > iLimit Then
                    oProgressBar.Visible = True
                    oProgressBar.ProgressBar1.Value = 1
                    oProgressBar.ProgressBar1.Maximum = AryActivities.Count
                    oProgressBar.Show()
                    oProgressBar.Refresh()
                    oProgressBar.TopMost = True
                End If
                ' *********************************** LIVE
                For Each Datum As Act.Framework.Activities.Activity In AryActivities
                    ' The bar is stepped only when it was made visible above, so small lists skip
                    ' the repaint cost.
                    If oProgressBar.Visible = True Then
                        oProgressBar.ProgressBar1.PerformStep()
                        oProgressBar.Refresh()
                    End If

                    Dim lShow As Boolean = True
                    ' When the "Show Outlook Tasks" preference is off, any activity with a nonzero
                    ' SourceId is left out of the grid.
                    If fClearTasks = False Then
                        If Datum.SourceId <> 0 Then
                            lShow = False
                        End If
                    End If

                    ' Now cover when screen is scheduled - added 07/18/2013
                    If lShow = True Then
                        ' and now Scheduled test

                        Dim lShowSched As Boolean = True
                        ' In schedule mode, only activities whose InvitationStatus is None are
                        ' listed, and all others are skipped.
                        If EntityViewMode = GallanexEnumorators.EntityViewMode.Schedule Then
                            Select Case Datum.InvitationStatus
                                Case ActivityInvitationStatus.None
                                    lShowSched = True
                                Case Else
                                    lShowSched = False
                            End Select
                        End If
                        If lShowSched = True Then

                            ' The row takes its columns from the synchronized Tasks schema. It is
                            ' filled completely before it is added, so the grid never sees a
                            ' half-populated row.
                            Dim oRow As DataRow = oDSTasks.Tables("Tasks").NewRow
                            Dim oCustomSubEntityProject As CustomSubEntityGallanex = Nothing
                            ' The project lookup runs per activity, and only when tracking is on.
                            ' Otherwise Nothing is passed to PopulateActivityRowGridEx.
                            If fSetting Then
                                oCustomSubEntityProject = getProjectSubEntity(HostApplication, HostFramework, EntityDataMode, EntityManagerProject, EntityManagerRelation, Datum)

                            End If

                            Dim oCustomSubEntityExtended As CustomSubEntityGallanex = Nothing
                            If bUseExtended = True Then
                                oCustomSubEntityExtended = setActivityExtenedEntity(HostApplication, HostFramework, EntityDataMode, Datum, EntityManagerExtended, EntityManagerRelation)
                            End If

                            PopulateActivityRowGridEx(HostApplication, HostFramework, oRow, Datum, bInternalColorRules, usrGridEXActivities.GridExActivities, ColorDataMembers, fCustomizePullContact, oCustomSubEntityProject, EntityManagerProject, oCustomSubEntityExtended, EntityManagerExtended, RTFTextBox, HourFormat, False, False)


                            oDSTasks.Tables("Tasks").Rows.Add(oRow)

                            ' Child rows are keyed by Datum.ActivityId, which is the parent column
                            ' of the relation, so each contact row appears under its activity.
                            ' AcceptChanges after every add leaves the Contacts rows in the
                            ' Unchanged state.
                            If usrGridEXActivities.GridExActivities.Hierarchical = True Then
                                Dim oActivityContact As ActivityContact
                                ' Have to pick the contact for each activity vs using the activity.contact, it is incomplete
                                For Each oActivityContact In Datum.ActivityContacts
                                    Dim oContactRow As DataRow = oDSTasks.Tables("Contacts").NewRow
                                    PopulateContactRowGridEx(HostApplication, HostFramework,
                                                             oContactRow, oActivityContact, Datum.ActivityId, usrGridEXActivities.GridExActivities, ColorDataMembers, fCustomizePullContact)
                                    oDSTasks.Tables("Contacts").Rows.Add(oContactRow)
                                    oDSTasks.Tables("Contacts").AcceptChanges()
                                Next
                            End If
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ' One handler covers the whole loop. An exception stops population at that activity,
            ' but rows already added are kept and the rest of the method still binds and shows
            ' them.
            LogError.Write(ex, "RefreshTaskList:dtGridEx.Rows.Add")
        End Try
        Try

            ' The grid is rebound only when it is still unbound, which is the state left by the
            ' population step.
            If usrGridEXActivities.GridExActivities.DataSource Is Nothing Then
                usrGridEXActivities.GridExActivities.SetDataBinding(oDSTasks.Tables("Tasks"), "")
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshTaskList:usrGridExTasks.GridEX_Tasks:SetDataBinding")
        End Try

        Try
            ' Color rules are loaded from the file named in PreferencesTLP. A failure is logged
            ' with that file name and does not stop the refresh.
            BindColorsGridEx(PreferencesTLP.xmlFileNameColorRules, True)
        Catch ex As Exception
            LogError.Write(ex, "BindColors:" & PreferencesTLP.xmlFileNameColorRules)
        End Try

        Try
            ' A hidden control gets its selection cleared rather than restored. A visible one has
            ' its row clamped to the new count. For example, a saved row of 12 with 10 rows left
            ' selects row 9 and leaves FirstRow as is, while a saved row of -1 becomes 0.
            If Me.Visible = False Then
                usrGridEXActivities.GridExActivities.SelectedItems.Clear()
            Else
                If usrGridEXActivities.GridExActivities.RowCount <> 0 Then
                    If currentRow > usrGridEXActivities.GridExActivities.RowCount - 1 Then
                        usrGridEXActivities.GridExActivities.Row = usrGridEXActivities.GridExActivities.RowCount - 1
                    Else ' they stay where they were
                        usrGridEXActivities.GridExActivities.Row = IIf(currentRow > -1, currentRow, 0)
                        usrGridEXActivities.GridExActivities.FirstRow = IIf(currentFirstRow > -1, currentFirstRow, 0)
                    End If
                End If
            End If
            If Me.Visible = False Then
                Me.Visible = True
            End If
        Catch ex As Exception
            LogError.Write(ex, "RefreshTaskList:Me.Visible")
        End Try
        RefreshStatusPanel()

        ' The flag is cleared and grid handlers are attached only after binding and positioning,
        ' so those steps do not trigger a refresh.
        SkipRefresh = False
        usrGridEXActivities.GridEXAddHandlers()
        Cursor.Current = hold
        ' The interval in milliseconds is the minutes preference times 60000. For example, "1.5"
        ' gives 90000. An empty, non-numeric or overflowing value falls back to 750000.
        If Preferences.GetValue("View.AutoRefresh") = "TRUE" Then
            TimerRefresh.Enabled = True
            Try
                TimerRefresh.Interval = Convert.ToInt32(60000 * CDec(Preferences.GetValue("View.AutoRefreshMinutes")))

            Catch ex As Exception
                TimerRefresh.Interval = 750000
            End Try
        Else
            TimerRefresh.Enabled = False
        End If

        ' A new progress form is created on each non-skipped call and closed here, whether or not
        ' it was shown.
        oProgressBar.Close()

    End Sub
    Private Sub RefreshStatusPanel()
        Try
            If HostApplication IsNot Nothing Then Exit Sub
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' Returns contacts whose annual event in the given field falls within the range selected in
    ''' GridEXDateRange. It returns Nothing when the range grid has no rows or when any step throws.
    ''' </summary>
    Friend Function GetEvents(ByVal cFieldDescrip As Act.Framework.Contacts.ContactFieldDescriptor, ByVal lAnnualEvent As Boolean) As Act.Framework.Contacts.ContactList
        Try
            Dim d1 As DateTime = Date.Now
            Dim d2 As DateTime = Date.Now
            ' With no selection, the first range row is selected, so a later call sees that same
            ' choice.
            If GridEXDateRange.SelectedItems.Count = 0 Then
                If GridEXDateRange.RowCount <> 0 Then
                    GridEXDateRange.SelectedItems.Add(0)
                Else
                    Return Nothing
                End If
            End If

            ' These strings are parsed with Date.Parse. Day and month are both 1, so day-first and
            ' month-first readings give the same date.
            Dim minDate As String = "1/1/1753 12:00:00 AM"
            Dim maxDate As String = "1/1/9999 11:59:59 PM"
            Select Case GridEXDateRange.SelectedItems(0).GetRow.DataRow.key
                Case "All Dates", ""
                    d1 = Date.Parse(minDate)
                    d2 = Date.Parse(maxDate)
                Case "Today"
                    d1 = Date.Today
                    ' Range ends are one tick before the next midnight, so the whole last day is
                    ' included and the next day is not.
                    d2 = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                Case "Tomorrow"
                    d1 = Date.Today.AddDays(1)
                    d2 = Date.Today.AddDays(2).Subtract(New TimeSpan(1))
                Case "Yesterday"
                    d1 = Date.Today.AddDays(-1)
                    d2 = Date.Today.Subtract(New TimeSpan(1))
                Case "Past"
                    d1 = Date.Parse(minDate)
                    d2 = Date.Today.Subtract(New TimeSpan(1))
                Case "Future"
                    d1 = Date.Today.AddDays(1)
                    d2 = Date.Parse(maxDate)
                Case "Today and Future"
                    d1 = Date.Today
                    d2 = Date.Parse(maxDate)
                Case "Today and Past"
                    d1 = Date.Parse(minDate)
                    d2 = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                Case "Today and Next 7 days"
                    d1 = Date.Today
                    ' Eight days minus one tick covers today plus the following seven full days.
                    d2 = Date.Today.AddDays(8).Subtract(New TimeSpan(1))
                Case "Today and Next 30 days"
                    d1 = Date.Today
                    d2 = Date.Today.AddDays(31).Subtract(New TimeSpan(1))
                Case "Today and Last 7 days"
                    ' The start is seven days before today at midnight, and the end is the last
                    ' tick of today.
                    d1 = Date.Today.AddDays(-7)
                    d2 = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                Case "Today and Last 30 days"
                    d1 = Date.Today.AddDays(-30)
                    d2 = Date.Today.AddDays(1).Subtract(New TimeSpan(1))
                Case "Last Week"
                    ' The week bounds come from CurrentWeek and are then shifted back seven days.
                    ' Next Week shifts the same bounds forward seven days instead.
                    HostApplication.UIActivityManager.CurrentWeek(d1, d2)
                    d1 = d1.AddDays(-7)
                    d2 = d2.AddDays(-7)
                Case "Last Month"
                    ' The range runs from the first day of the previous month up to one second
                    ' before the first day of the current month.
                    d1 = (New DateTime(DateTime.Now.Year, DateTime.Now.Month, 1)).AddMonths(-1)
                    d2 = (New DateTime(DateTime.Now.Year, DateTime.Now.Month, 1)).AddSeconds(-1)
                Case "Current Week"
                    HostApplication.UIActivityManager.CurrentWeek(d1, d2)
                Case "Current Month"
                    HostApplication.UIActivityManager.CurrentMonth(d1, d2)
                Case "Next Week"
                    HostApplication.UIActivityManager.CurrentWeek(d1, d2)
                    d1 = d1.AddDays(7)
                    d2 = d2.AddDays(7)
                Case "Next Month"
                    d1 = (New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1)).AddMonths(1)
                    ' Next Month ends one tick before the first day of the month after next, so it
                    ' covers the whole following month.
                    d2 = (New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1)).AddMonths(2).Subtract(New TimeSpan(1))
                Case "Custom..."
                    Try
                        ' Both stored bounds must be non-empty to be used. A missing bound or an
                        ' unparsable one falls back to the full min-to-max range.
                        If PreferencesTLP.GetValue("CurrentDateRangeStart") <> String.Empty And PreferencesTLP.GetValue("CurrentDateRangeEnd") <> String.Empty Then
                            d1 = Date.Parse(PreferencesTLP.GetValue("CurrentDateRangeStart"))
                            d2 = Date.Parse(PreferencesTLP.GetValue("CurrentDateRangeEnd"))
                        Else
                            d1 = Date.Parse(minDate)
                            d2 = Date.Parse(maxDate)
                        End If
                    Catch ex As Exception
                        d1 = Date.Parse(minDate)
                        d2 = Date.Parse(maxDate)
                    End Try
            End Select
            ' The lookup takes an array of field descriptors, so the single descriptor passed in
            ' is wrapped in one.
            Dim aryFields As Act.Framework.Contacts.ContactFieldDescriptor() = New Act.Framework.Contacts.ContactFieldDescriptor() {cFieldDescrip}
            Dim oAnnualEvent As AnnualEventLookup = HostFramework.Lookups.LookupAnnualEvent(aryFields, d1, d2)
            Return oAnnualEvent.GetContacts(Nothing)
        Catch ex As Exception
            LogError.Write(ex, "GetEvents - " + GridEXDateRange.SelectedItems(0).GetRow.DataRow.key)
            Return Nothing ' will fail later but this will keep
        End Try

    End Function
    Friend Function GetActivities() As ActivityList

        ' Date.MinValue is passed for both dates, together with the type, priority and user
        ' selections and the three preference flags shared with the per-contact, company and group
        ' queries.
        Return GetActivities(Date.MinValue, Date.MinValue, oDSTasksTypes, oDSTasksPriorities, oDSTasksAvailUsers,
             PreferencesTLP.GetValue("Show Cleared Tasks") = "TRUE", PreferencesTLP.GetValue("Show Private") = "TRUE", PreferencesTLP.GetValue("Only Show Timeless") = "TRUE")


    End Function
    Friend Function GetActivitiesforContact() As ActivityList
        Try
            ' The query covers the framework's full small-date-time range for the contact
            ' currently selected in the host application, with results sorted ascending.
            Return Gallanex.Common.Classes.Activities.GetActivitiesForContact(HostFramework, HostApplication.ApplicationState.CurrentContact,
                                      HostFramework.Activities.MIN_SMALL_DATE_TIME, HostFramework.Activities.MAX_SMALL_DATE_TIME,
                                      oDSTasksTypes, oDSTasksPriorities, oDSTasksAvailUsers,
                                                PreferencesTLP.GetValue("Show Cleared Tasks") = "TRUE",
                                      PreferencesTLP.GetValue("Show Private") = "TRUE", PreferencesTLP.GetValue("Only Show Timeless") = "TRUE",
                                      CType(1, FirstInstanceRestriction), Nothing, System.ComponentModel.ListSortDirection.Ascending)

            '  get Activities for Contact

        Catch ex As Exception
            ' A failure is logged and the function falls through to return Nothing, so callers
            ' must handle a missing list.
            LogError.Write(ex, "usrViewTaskList:GetActivitiesforContacts")
        End Try
        Return Nothing

    End Function
    Friend Function GetActivitiesforCompany() As ActivityList
        Try
            '  get Activities for Company
            Return Gallanex.Common.Classes.Activities.GetActivitiesforCompany(HostFramework, HostApplication.ApplicationState.CurrentCompany, HostFramework.Activities.MIN_SMALL_DATE_TIME, HostFramework.Activities.MAX_SMALL_DATE_TIME,
                                                oDSTasksTypes, oDSTasksPriorities, oDSTasksAvailUsers, PreferencesTLP.GetValue("Show Cleared Tasks") = "TRUE",
                                            PreferencesTLP.GetValue("Show Private") = "TRUE", PreferencesTLP.GetValue("Only Show Timeless") = "TRUE",
                                            CType(1, FirstInstanceRestriction), Nothing, System.ComponentModel.ListSortDirection.Ascending)

        Catch ex As Exception
            ' As with the contact query, an exception is logged and Nothing is returned.
            LogError.Write(ex, "usrViewTaskList:GetActivitiesforCompany")
        End Try
        Return Nothing

    End Function
    Friend Function GetActivitiesforGroup() As ActivityList
        Try
            ' get Activities for this Group
            Return Gallanex.Common.Classes.Activities.GetActivitiesforGroup(HostFramework, HostApplication.ApplicationState.CurrentGroup,
                                              HostFramework.Activities.MIN_SMALL_DATE_TIME, HostFramework.Activities.MAX_SMALL_DATE_TIME, oDSTasksTypes, oDSTasksPriorities, oDSTasksAvailUsers,
                                              PreferencesTLP.GetValue("Show Cleared Tasks") = "TRUE",
                                              PreferencesTLP.GetValue("Show Private") = "TRUE", PreferencesTLP.GetValue("Only Show Timeless") = "TRUE",
                                              CType(1, FirstInstanceRestriction), Nothing, System.ComponentModel.ListSortDirection.Ascending)

        Catch ex As Exception
            ' An exception is logged and the function falls through to return Nothing.
            LogError.Write(ex, "usrViewTaskList:GetActivitiesforGroup")
        End Try
        Return Nothing

    End Function


End Class
