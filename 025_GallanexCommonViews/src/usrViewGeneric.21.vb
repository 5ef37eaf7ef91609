' Rebinds the control's shared EntityBindingSource to a list chosen by HostTableName, so every
' grid bound to that source shows the new rows. Activities are fetched after filter rules are
' built from stored preferences, the two custom picklist grids, the date-range controls and the
' current sort. Companies, contacts, groups and opportunities come from lists the host application
' already holds, while history and notes are fetched as id arrays from a SQL query capped at
' VirtualMaxCount. Custom entities come from EntityManager. Nothing runs until the user is logged
' on and the control has a parent, and any exception is logged instead of being raised.
Imports Gallanex.Common
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Properties
Imports Gallanex.Common.Utilities
Imports Act.Framework



Imports System.ComponentModel
Imports System.Data.SqlClient
Imports Janus.Windows.GridEX
Imports Act.Framework.Activities
Imports Gallanex.Common.GridEx

Imports Janus.Windows

Imports Gallanex.Common.Data
Imports Act.UI
Imports Act.Framework.Preferences


Partial Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' A branch changes the binding only when it obtains a non-null list, so a failed or skipped
    ''' fetch leaves the grid showing whatever was bound before. CurrentActivityList,
    ''' CurrentHistoryListArray, CurrentNoteListArray and EntityList are fields that other members
    ''' of the class can read after this call.
    ''' </summary>
    Private Sub RefreshEntityList()

        ' Nothing is queried or rebound until the host framework reports a logged-on user; the
        ' call simply returns.
        If Not HostFramework.IsLoggedOn Then Exit Sub

        ' No refresh happens while the control is not placed in a container. A later call, made
        ' after the control has a parent, does the work.
        If Me.Parent Is Nothing Then Exit Sub

        Try

            ' Created once and then reused, so controls already bound to this instance keep their
            ' binding when only DataSource changes below.
            If EntityBindingSource Is Nothing Then
                EntityBindingSource = New BindingSource
            End If

            Select Case HostTableName

                Case ACTData.ACTTableName.Activity

                    ' Selects the first date-range row when nothing is selected but rows exist, so
                    ' the branch below can read a key from a row. With zero rows the selection
                    ' stays empty and the stored preference is used instead.
                    If Me.GridEX_DateRange.SelectedItems.Count = 0 AndAlso Me.GridEX_DateRange.RowCount <> 0 Then Me.GridEX_DateRange.SelectedItems.Add(0)
                    Dim dtStart As DateTime
                    Dim dtEnd As DateTime

                    ' START DATE/TIME
                    ' END DATE/TIME
                    ' EDIT DATE
                    ' CREATE DATE

                    'START_DATE_TIME
                    'END_DATE_TIME
                    'CREATE_DATE
                    'EDIT_DATE

                    Dim ActivityDateRange As String = "Today"

                    ' Precedence for the range key: the selected grid row first, then the
                    ' "<EntityName>.Filter.CurrentDateRange" preference, then the "Today" default.
                    If Me.GridEX_DateRange.SelectedItems.Count <> 0 Then
                        ActivityDateRange = Me.GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key
                    Else
                        Try
                            ' The stored preference is used as an index into the grid's
                            ' DataSource. Any exception, such as a missing preference or an index
                            ' with no matching item, is swallowed, and the "Today" default
                            ' remains.
                            ActivityDateRange = Me.GridEX_DateRange.DataSource.Item(PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateRange")).key
                        Catch ex As Exception

                        End Try

                    End If

                    ' All four flags start False and are switched on only when their preference
                    ' text equals "TRUE".
                    Dim ShowPrivate As Boolean = False
                    Dim ShowCompleted As Boolean = False
                    Dim ShowOutlook As Boolean = False
                    Dim OnlyTimeless As Boolean = False

                    ' The preference key joins the view-mode and tab-mode enum names. For example,
                    ' AllActivities with the Contact tab reads
                    ' "AllActivities.Contact.Show.Completed".
                    If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.Completed") = "TRUE" Then ShowCompleted = True
                    If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.Private") = "TRUE" Then ShowPrivate = True
                    If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.Outlook") = "TRUE" Then ShowOutlook = True
                    If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.OnlyTimeless") = "TRUE" Then OnlyTimeless = True

                    ' Both rule sets fill rows of Tables(0) with the columns Column2 (item text),
                    ' isEnabled and Key (the framework id). When no picklist applies, an empty
                    ' rule table is passed to the fetch.
                    Dim ActivityTypeRules As New Gallanex.Common.GridEx.Rules
                    Dim ActivityPriorityRules As New Gallanex.Common.GridEx.Rules

                    ' The default sort is start date, ascending. When CurrentActivitySort is set,
                    ' only its first entry supplies the field and the direction.
                    Dim asd As New ActivityFieldDescriptor(ActivityField.StartDateTime)
                    Dim dirr As System.ComponentModel.ListSortDirection = System.ComponentModel.ListSortDirection.Ascending

                    If CurrentActivitySort IsNot Nothing Then
                        asd = CType(CurrentActivitySort(0).Property, ActivityFieldDescriptor)
                        dirr = CurrentActivitySort(0).Order
                    End If

                    ' AllActivities and ByType build rules from the custom filter panels, and
                    ' ByFolder enables every type and priority. In any other view mode
                    ' CurrentActivityList is not reassigned, so the earlier list is rebound below.
                    If EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.AllActivities Or EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ByType Then

                        Dim Value As String

                        ' Activity-type rules come from whichever filter panel currently shows the
                        ' activity-type picklist. Panel 1 is checked first, and panel 2 is used
                        ' only when panel 1 does not show it.
                        If PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentCustom1Picklist") = "ACTIVITY ACTIVITY_TYPE"  Then

                            ' The key is built in two steps: the panel's field-name preference is
                            ' inserted into the selection key. If EntityName is "Activity" and the
                            ' field name is "TYPE", the lookup is
                            ' "Activity.Filter1.TYPE.Selected".
                            Value = PreferencesEntity.GetValue(Me.EntityName & ".Filter1." & PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected")

                            ' One candidate rule per picklist row shown in the panel's grid; each
                            ' row's DataRow is cast to a PickListItem.
                            For Each row As GridEXRow In GridEX_Custom1.GetRows()

                                Dim key As DataRow = ActivityTypeRules.Tables(0).NewRow
                                key("Column2") = CType(row.DataRow, Act.Framework.PickLists.PickListItem).Value

                                ' "<<ALL>>" or an empty selection enables every picklist item.
                                If Value = "<<ALL>>" Or Value = String.Empty Then
                                    key("isEnabled") = True
                                Else
                                    ' The selection is a colon-delimited list, and each item is
                                    ' wrapped in colons before the test. With ":Call:Meeting:",
                                    ' "Call" and "Meeting" are enabled, but "Call Back" is not
                                    ' matched by the shorter "Call".
                                    key("isEnabled") = Value.Contains(":" & CType(row.DataRow, Act.Framework.PickLists.PickListItem).Value.ToString & ":")
                                End If

                                ' Maps the picklist text to a type id by exact name. If several
                                ' types share a name, the last one wins; if none matches, Key
                                ' stays DBNull.
                                For Each actType As ActivityType In HostFramework.Activities.GetActivityTypes
                                    If CType(row.DataRow, Act.Framework.PickLists.PickListItem).Value = actType.Name Then
                                        key("Key") = actType.ActivityTypeId
                                    End If
                                Next

                                ' A fresh row holds DBNull in Key, so only picklist items with a
                                ' matching framework type become rules.
                                If Not key("Key") Is DBNull.Value Then ActivityTypeRules.Tables(0).Rows.Add(key)
                            Next
                        ElseIf PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentCustom2Picklist") = "ACTIVITY ACTIVITY_TYPE" Then

                            ' Same as the panel 1 branch, but it reads the Filter2 preference and
                            ' the GridEX_Custom2 rows.
                            Value = PreferencesEntity.GetValue(Me.EntityName & ".Filter2." & PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected")

                            ' The row handling here is identical to panel 1: text into Column2,
                            ' colon-wrapped membership for isEnabled, type id into Key.
                            For Each row As GridEXRow In GridEX_Custom2.GetRows()

                                Dim key As DataRow = ActivityTypeRules.Tables(0).NewRow
                                key("Column2") = CType(row.DataRow, Act.Framework.PickLists.PickListItem).Value

                                If Value = "<<ALL>>" Or Value = String.Empty Then
                                    key("isEnabled") = True
                                Else
                                    key("isEnabled") = Value.Contains(":" & CType(row.DataRow, Act.Framework.PickLists.PickListItem).Value.ToString & ":")
                                End If

                                For Each actType As ActivityType In HostFramework.Activities.GetActivityTypes
                                    If CType(row.DataRow, Act.Framework.PickLists.PickListItem).Value = actType.Name Then
                                        key("Key") = actType.ActivityTypeId
                                    End If
                                Next

                                If Not key("Key") Is DBNull.Value Then ActivityTypeRules.Tables(0).Rows.Add(key)
                            Next
                        End If


                        ' The priority check is separate from the type check, so one panel can
                        ' hold types while the other holds priorities. If both panels show
                        ' priorities, only panel 1 is used.
                        If PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentCustom1Picklist") = "ACTIVITY PRIORITY" Then

                            ' Same two-step preference key as for types, read from the panel 1
                            ' field name.
                            Value = PreferencesEntity.GetValue(Me.EntityName & ".Filter1." & PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected")

                            For Each row As GridEXRow In GridEX_Custom1.GetRows()
                                Dim key As DataRow = ActivityPriorityRules.Tables(0).NewRow
                                key("Column2") = CType(row.DataRow, Act.Framework.PickLists.PickListItem).Value

                                If Value = "<<ALL>>" Or Value = String.Empty Then
                                    key("isEnabled") = True
                                Else
                                    key("isEnabled") = Value.Contains(":" & CType(row.DataRow, Act.Framework.PickLists.PickListItem).Value.ToString & ":")
                                End If

                                ' Priorities are matched by name in the same way, and their Id
                                ' goes into Key.
                                For Each actPriority As ActivityPriority In HostFramework.Activities.GetActivityPriorities(True)
                                    If CType(row.DataRow, Act.Framework.PickLists.PickListItem).Value = actPriority.Name Then
                                        key("Key") = actPriority.Id
                                    End If
                                Next

                                ' Priority items with no matching framework priority are left out
                                ' of the rule table.
                                If Not key("Key") Is DBNull.Value Then ActivityPriorityRules.Tables(0).Rows.Add(key)
                            Next
                        ElseIf PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentCustom2Picklist") = "ACTIVITY PRIORITY" Then

                            ' Panel 2 is used for priorities only when panel 1 does not show the
                            ' priority picklist.
                            Value = PreferencesEntity.GetValue(Me.EntityName & ".Filter2." & PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected")

                            For Each row As GridEXRow In GridEX_Custom2.GetRows()
                                Dim key As DataRow = ActivityPriorityRules.Tables(0).NewRow
                                key("Column2") = CType(row.DataRow, Act.Framework.PickLists.PickListItem).Value

                                If Value = "<<ALL>>" Or Value = String.Empty Then
                                    key("isEnabled") = True
                                Else
                                    key("isEnabled") = Value.Contains(":" & CType(row.DataRow, Act.Framework.PickLists.PickListItem).Value.ToString & ":")
                                End If

                                ' Same name-to-Id mapping as panel 1.
                                For Each actPriority As ActivityPriority In HostFramework.Activities.GetActivityPriorities(True)
                                    If CType(row.DataRow, Act.Framework.PickLists.PickListItem).Value = actPriority.Name Then
                                        key("Key") = actPriority.Id
                                    End If
                                Next

                                ' Rows without a matching priority are dropped, as above.
                                If Not key("Key") Is DBNull.Value Then ActivityPriorityRules.Tables(0).Rows.Add(key)
                            Next
                        End If


                        ' Chooses which date column the range applies to. An unrecognised combo
                        ' value keeps start date.
                        Dim FilterByField As New ActivityFieldDescriptor(ActivityField.StartDateTime)

                        ' The selected combo item's value is read late-bound and compared with the
                        ' four column tokens listed in the case labels.
                        Select Case Me.cboFilterDateRange.SelectedItem.value
                            Case "START_DATE_TIME"
                                FilterByField = New ActivityFieldDescriptor(ActivityField.StartDateTime)
                            Case "END_DATE_TIME"
                                FilterByField = New ActivityFieldDescriptor(ActivityField.EndDateTime)
                            Case "CREATE_DATE"
                                FilterByField = New ActivityFieldDescriptor(ActivityField.CreateDate)
                            Case "EDIT_DATE"
                                FilterByField = New ActivityFieldDescriptor(ActivityField.EditDate)
                        End Select

                        ' Both ends of the range come from the date controls through
                        ' GetDateFromUI: argument 2 gives the end, and argument 1 gives the start.
                        dtEnd = GetDateFromUI(2)
                        dtStart = GetDateFromUI(1)

                        ' Combines every filter built above: date field and range, type and
                        ' priority rules, the available-users rules, the four show flags and the
                        ' sort. Recurring activities are requested with
                        ' FirstInstanceRestriction.Include.
                        Me.CurrentActivityList = Classes.Activities.GetActivityList(HostFramework, FilterByField, dtStart, dtEnd, ActivityTypeRules, ActivityPriorityRules, dsAvailableUsers, ShowCompleted, ShowPrivate, OnlyTimeless, ShowOutlook, FirstInstanceRestriction.Include, asd, dirr)

                    ElseIf EntityViewMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityViewMode.ByFolder Then

                        ' In folder view every activity type becomes an enabled rule, so only the
                        ' selected record, the show flags and the users restrict the list.
                        Dim ActivityTypes = HostFramework.Activities.GetActivityTypes()
                        For Each at In ActivityTypes

                            Dim key As DataRow = ActivityTypeRules.Tables(0).NewRow
                            key("Column2") = at.Name
                            key("isEnabled") = True
                            key("Key") = at.ActivityTypeId
                            ActivityTypeRules.Tables(0).Rows.Add(key)

                        Next


                        ' Every priority is enabled in the same way.
                        Dim ActivityPriorities = HostFramework.Activities.GetActivityPriorities(True)
                        For Each ap In ActivityPriorities

                            Dim key As DataRow = ActivityPriorityRules.Tables(0).NewRow
                            key("Column2") = ap.Name
                            key("isEnabled") = True
                            key("Key") = ap.Id
                            ActivityPriorityRules.Tables(0).Rows.Add(key)

                        Next

                        ' Marks every user rule enabled directly in the shared dsAvailableUsers
                        ' dataset, so the change persists after this call.
                        For Each dr As DataRow In Me.dsAvailableUsers.Tables("Rules").Rows
                            dr("isEnabled") = "TRUE"
                        Next


                        ' The range spans MIN_SMALL_DATE_TIME to MAX_SMALL_DATE_TIME, so no date
                        ' limit applies. The tab mode picks the current contact, company, group or
                        ' opportunity, and any other tab mode leaves CurrentActivityList
                        ' unchanged.
                        If EntityTabMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Contact Then
                            Me.CurrentActivityList = Gallanex.Common.Classes.Activities.GetActivitiesForContact(HostFramework, HostApplication.ApplicationState.CurrentContact, HostFramework.Activities.MIN_SMALL_DATE_TIME, HostFramework.Activities.MAX_SMALL_DATE_TIME, ActivityTypeRules, ActivityPriorityRules, Me.dsAvailableUsers, ShowCompleted, ShowPrivate, OnlyTimeless, FirstInstanceRestriction.Include, asd, dirr)
                        ElseIf EntityTabMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Company Then
                            Me.CurrentActivityList = Gallanex.Common.Classes.Activities.GetActivitiesforCompany(HostFramework, HostApplication.ApplicationState.CurrentCompany, HostFramework.Activities.MIN_SMALL_DATE_TIME, HostFramework.Activities.MAX_SMALL_DATE_TIME, ActivityTypeRules, ActivityPriorityRules, Me.dsAvailableUsers, ShowCompleted, ShowPrivate, OnlyTimeless, FirstInstanceRestriction.Include, asd, dirr)
                        ElseIf EntityTabMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Group Then
                            Me.CurrentActivityList = Gallanex.Common.Classes.Activities.GetActivitiesforGroup(HostFramework, HostApplication.ApplicationState.CurrentGroup, HostFramework.Activities.MIN_SMALL_DATE_TIME, HostFramework.Activities.MAX_SMALL_DATE_TIME, ActivityTypeRules, ActivityPriorityRules, Me.dsAvailableUsers, ShowCompleted, ShowPrivate, OnlyTimeless, FirstInstanceRestriction.Include, asd, dirr)
                        ElseIf EntityTabMode = Gallanex.Common.Utilities.GallanexEnumorators.EntityTabMode.Opportunity Then
                            Me.CurrentActivityList = Gallanex.Common.Classes.Activities.GetActivitiesforOpportunity(HostFramework, HostApplication.ApplicationState.CurrentOpportunity, HostFramework.Activities.MIN_SMALL_DATE_TIME, HostFramework.Activities.MAX_SMALL_DATE_TIME, ActivityTypeRules, ActivityPriorityRules, Me.dsAvailableUsers, ShowCompleted, ShowPrivate, OnlyTimeless, FirstInstanceRestriction.Include, asd, dirr)
                        End If

                    End If

                    ' A Nothing result keeps the previous binding rather than clearing the grid.
                    If Not CurrentActivityList Is Nothing Then
                        EntityBindingSource.DataSource = CurrentActivityList
                    End If

                ' Companies, contacts and groups are not queried here; the lists the host
                ' application already holds are bound when present.
                Case ACTData.ACTTableName.Company
                    If Not HostApplication.ApplicationState.CurrentCompanyList Is Nothing Then
                        EntityBindingSource.DataSource = HostApplication.ApplicationState.CurrentCompanyList
                    End If

                ' Sales teams leave the binding unchanged.
                Case ACTData.ACTTableName.SalesTeam

                Case ACTData.ACTTableName.Contact
                    If Not HostApplication.ApplicationState.CurrentContactList Is Nothing Then
                        EntityBindingSource.DataSource = HostApplication.ApplicationState.CurrentContactList
                    End If

                Case ACTData.ACTTableName.Group
                    If Not HostApplication.ApplicationState.CurrentGroupList Is Nothing Then
                        EntityBindingSource.DataSource = HostApplication.ApplicationState.CurrentGroupList
                    End If

                Case ACTData.ACTTableName.History
                    ' Cleared first. Outside virtual mode, or after a declined prompt, the field
                    ' stays Nothing while the binding source keeps its previous data.
                    CurrentHistoryListArray = Nothing
                    If VirtualMode = True Then
                        ' In ByFilter view, "All Dates", "Past" and "Today and Past" are
                        ' open-ended ranges, so the user must confirm. The comparison is done in
                        ' upper case, and answering No (the default button) ends the whole method.
                        If Me.EntityViewMode = EntityViewMode.ByFilter AndAlso (Me.GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.ToString.ToUpper = "All Dates".ToUpper Or Me.GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.ToString.ToUpper = "Past".ToUpper Or Me.GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.ToString.ToUpper = "Today and Past".ToUpper) Then
                            If MessageBox.Show("Running this query could take a few minutes and return tens of thousands or records." & vbCrLf &
                                                vbCrLf &
                                                    "Do you want to continue?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                Exit Sub
                            End If
                        End If

                        ' The filter panels supply the condition text. "WHERE" is added only when
                        ' that text is non-blank, so an empty filter selects every history id in
                        ' the ORDER BY taken from the host's sort.
                        Dim Where As String = GetWhereStringfromFilterPanels(True)
                        If Where.Trim <> String.Empty Then Where = " WHERE " & Where

                        CurrentHistoryListArray = SQL.getSQLGuids(HostFramework, Utilities.GallanexEnumorators.EntityDataMode.History, "Select HISTORYID from HISTORY " & Where & " " & GetOrderStringFromACT(ACTData.ACTTableName.History), VirtualMaxCount)

                        ' getSQLGuids returns at most VirtualMaxCount ids, which are bound
                        ' directly as the data source.
                        If CurrentHistoryListArray IsNot Nothing Then
                            EntityBindingSource.DataSource = CurrentHistoryListArray
                            ' A count equal to the cap is treated as truncated. With a cap of
                            ' 5000, exactly 5000 matching rows also shows the notice.
                            If CurrentHistoryListArray.Count = VirtualMaxCount Then
                                MessageBox.Show("Only the first " & VirtualMaxCount.ToString("n0") & " history records are being displayed.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If

                        End If
                    End If

                Case ACTData.ACTTableName.Note
                    ' Unlike history, the note array is reset to an empty ArrayList, not Nothing,
                    ' before any query.
                    CurrentNoteListArray = New ArrayList
                    If VirtualMode = True Then
                        ' For notes the open-ended-range prompt applies in every view mode, not
                        ' only ByFilter.
                        If Me.GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.ToString.ToUpper = "All Dates".ToUpper Or Me.GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.ToString.ToUpper = "Past".ToUpper Or Me.GridEX_DateRange.SelectedItems(0).GetRow.DataRow.key.ToString.ToUpper = "Today and Past".ToUpper Then
                            If MessageBox.Show("Running this query could take a few minutes and return tens of thousands or records." & vbCrLf &
                                                vbCrLf &
                                                    "Do you want to continue?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                                Exit Sub
                            End If
                        End If

                        ' Same WHERE handling as for history: the prefix is added only for a
                        ' non-blank filter.
                        Dim Where As String = GetWhereStringfromFilterPanels(True)
                        If Where.Trim <> String.Empty Then Where = " WHERE " & Where

                        CurrentNoteListArray = SQL.getSQLGuids(HostFramework, Utilities.GallanexEnumorators.EntityDataMode.History, "Select NOTEID from NOTE " & Where & " " & GetOrderStringFromACT(ACTData.ACTTableName.Note), VirtualMaxCount)

                        ' Here the truncation notice is shown before the ids are bound.
                        If CurrentNoteListArray IsNot Nothing Then
                            If CurrentNoteListArray.Count = VirtualMaxCount Then
                                MessageBox.Show("Only the first " & VirtualMaxCount.ToString("n0") & " notes are being displayed.", "Impact", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            EntityBindingSource.DataSource = CurrentNoteListArray
                        End If
                    End If

                Case ACTData.ACTTableName.Opportunity
                    ' The tab mode decides the opportunity source. For contact and group tabs it
                    ' asks the current record for its opportunities; otherwise it uses the
                    ' application's current opportunity list.
                    Select Case EntityTabMode
                        Case GallanexEnumorators.EntityTabMode.Contact
                            If Not HostApplication.ApplicationState.CurrentContact Is Nothing Then
                                EntityBindingSource.DataSource = HostApplication.ApplicationState.CurrentContact.GetOpportunities()
                            End If
                        Case GallanexEnumorators.EntityTabMode.Group
                            If Not HostApplication.ApplicationState.CurrentGroup Is Nothing Then
                                EntityBindingSource.DataSource = HostApplication.ApplicationState.CurrentGroup.GetOpportunities()
                            End If
                        Case Else
                            If Not HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then
                                EntityBindingSource.DataSource = HostApplication.ApplicationState.CurrentOpportunities
                            End If
                    End Select

                Case ACTData.ACTTableName.CustomEntity
                    If Not EntityManager Is Nothing Then
                        ' In a custom tab, the sub-entities belong to the record that the tab mode
                        ' selects. Otherwise the full entity list is filtered by
                        ' FilterCriteriaACT.
                        If EntityViewMode = GallanexEnumorators.EntityViewMode.CustomTabView Then
                            Select Case EntityTabMode
                                Case GallanexEnumorators.EntityTabMode.Contact
                                    EntityList = EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentContact, EntitySortCriteria)
                                    ' If the sorted request returns nothing, it is repeated
                                    ' without sort criteria. An empty list is bound only when both
                                    ' requests return nothing.
                                    If EntityList.Count = 0 Then EntityList = EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentContact, Nothing)
                                Case GallanexEnumorators.EntityTabMode.Company
                                    EntityList = EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentCompany, EntitySortCriteria)
                                    If EntityList.Count = 0 Then EntityList = EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentCompany, Nothing)
                                Case GallanexEnumorators.EntityTabMode.Group
                                    EntityList = EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentGroup, EntitySortCriteria)
                                    If EntityList.Count = 0 Then EntityList = EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentGroup, Nothing)
                                Case GallanexEnumorators.EntityTabMode.Opportunity
                                    EntityList = EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentOpportunity, EntitySortCriteria)
                                    If EntityList.Count = 0 Then EntityList = EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentOpportunity, Nothing)
                            End Select
                        Else
                            ' A failure here is passed to the outer handler, which logs it; the
                            ' binding below is skipped.
                            EntityList = EntityManager.GetCustomEntities(EntitySortCriteria, FilterCriteriaACT)
                        End If
                        ' When EntityManager is Nothing, the custom-entity branch leaves the
                        ' binding unchanged.
                        EntityBindingSource.DataSource = EntityList
                    End If

            End Select

        Catch ex As Exception
            ' Errors are logged under this method's name and not raised again, so callers cannot
            ' tell that a refresh failed.
            LogError.Write(ex, "RefreshEntityList")
        End Try

    End Sub


End Class
