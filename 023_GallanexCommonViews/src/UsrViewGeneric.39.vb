' Rebuilds the record list behind a generic grid view for whichever host table the view is bound
' to. It reads the stored filter preferences, the two custom picklist filter grids, the
' available-user selection and the grid's filter row. For activities it fills two rule tables,
' calls the shared activity query helpers and binds the result to EntityBindingSource; custom
' entities come from EntityManager and are bound the same way. For companies, contacts, groups and
' opportunities, each active filter becomes an array of host lookup criteria: the first applied
' with a Replace lookup, each later one narrowing the previous lookup. The final lookup goes to
' the host with the list-changed handler detached around the call, and when no filter applies the
' host's current query decides whether all records are looked up. History results are only stored
' in CurrentHistoryList.
Imports Act.Framework
Imports DevComponents.DotNetBar
Imports Act.Framework.CustomEntities
Imports Gallanex.Common.GridEx
Imports Janus.Windows.GridEX
Imports Act.Framework.Lookups
Imports Act.Framework.Reporting
Imports System.ComponentModel
Imports Gallanex.Common.Classes
Imports Act.Framework.FormBuilder
Imports Act.Framework.UI.Presentation
Imports DevComponents.DotNetBar.Controls
Imports System.Data.SqlClient
Imports DevExpress.XtraPivotGrid
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.Utilities
Imports Act.Framework.Contacts


Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " PRIVATE METHODS "

    ''' <summary>
    ''' Returns False when the host is logged off, the view sits in a calendar form or has no
    ''' parent, or the ucpro host type is active. It also returns False when a filtered company,
    ''' contact, group or opportunity lookup found no rows, when the activity refresh is skipped for
    ''' the calendar view, or when an exception was logged. Every other completed path returns True,
    ''' including tables that have no branch of their own.
    ''' </summary>
    Private Function RefreshEntityListArray() As Boolean
        ' Checked first, so no preference, grid or framework lookup is touched while the host is
        ' logged off.
        If HostFramework.IsLoggedOn = False Then Return False
        If Me.ParentForm IsNot Nothing Then
            ' Form.ToString gives the type's full name, then a comma and the caption. The trailing
            ' comma in the search text therefore matches this exact type name and not a longer one
            ' that merely starts with it, such as a type named CalendarView2.
            If Me.ParentForm.ToString.Contains("Act.UI.CalendarViews.CalendarView,") Then
                Return False
            End If
        End If

        'Added for User Connect Pro
        If Me.HostApplicationType = GallanexEnumorators.HostApplicationType.ucpro Then
            ' Exit Function leaves without assigning the return value, so the caller receives the
            ' Boolean default False, the same as the explicit Return False guards.
            Exit Function
        End If

        ' A control that has not yet been placed in a container has nothing to refresh, and this
        ' guard also reports False.
        If Me.Parent Is Nothing Then Return False

        Dim dr As DataRow

        ' The grid's current row and first visible row are read on entry, before the filter-row
        ' reads further down set the current row to -2.
        Dim row As Integer = usrGridExGeneric.GridEX.Row
        Dim firstRow As Integer = usrGridExGeneric.GridEX.FirstRow

        'setup the new bindingsource and variables we use in this function.
        'if you look at other code there is a .list method to find the next
        'row if the currentCompany gets deleted - that is not being used here.

        Dim result As Boolean = True

        ' Any exception in the branches below is caught at the end and written to the error log
        ' under this method's name. The function then returns False, because nothing assigns the
        ' return value on that path.
        Try

            ' Created on first use. Only the activity and custom entity branches assign its
            ' DataSource; the other tables hand their results to the host application instead.
            If EntityBindingSource Is Nothing Then
                EntityBindingSource = New BindingSource
            End If

            ' The CAMPAIGN, DOCUMENT and HISTORY_DETAIL cases are empty, so for those tables the
            ' function returns the initial True without touching any list.
            Select Case Me.HostTableName

                ' Reads display flags and sort order from preferences, then fills two rule tables
                ' that tell the query helpers which activity types and priorities are enabled. The
                ' query itself is chosen by view mode and tab.
                Case ACTData.ACTTableName.ACTIVITY
                    Dim dateRange As String = "0"
                    Dim showCompleted2 As Boolean = False
                    Dim showPrivate2 As Boolean = False
                    Dim showOutlook2 As Boolean = False
                    Dim showTimeless2 As Boolean = False
                    ' RulesDs1 holds activity-type rules and RulesDs2 holds priority rules. Each
                    ' row carries the picklist text in Column2, an isEnabled flag and the
                    ' framework id in Key, and both tables are passed to the activity query
                    ' helpers.
                    Dim RulesDs1 As New Rules
                    Dim RulesDs2 As New Rules
                    ' Default ordering is start date ascending; it is replaced only when
                    ' CurrentActivitySort supplies an activity field below.
                    Dim orderBy As Act.Framework.Activities.ActivityFieldDescriptor = New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.StartDateTime)
                    Dim sortOrder As New ListSortDirection
                    sortOrder = ListSortDirection.Ascending

                    ' A failing preference read is swallowed, and dateRange keeps "0".
                    Try : dateRange = PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateRange") : Catch ex As Exception : End Try

                    ' Preference keys join the enum member names of view mode and tab mode:
                    ' Calendar view on the Contacts tab reads Calendar.Contacts.Show.Completed.
                    ' Only the exact text TRUE sets a flag. The completed and private flags come
                    ' from Preferences, while the Outlook and timeless flags come from
                    ' PreferencesEntity.
                    If Preferences.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.Completed") = "TRUE" Then showCompleted2 = True
                    If Preferences.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.Private") = "TRUE" Then showPrivate2 = True
                    If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.Outlook") = "TRUE" Then showOutlook2 = True
                    If PreferencesEntity.GetValue(Me.EntityViewMode.ToString & "." & Me.EntityTabMode.ToString & ".Show.OnlyTimeless") = "TRUE" Then showTimeless2 = True

                    ' Only the first entry of CurrentActivitySort is consulted, and only when its
                    ' property is an ActivityFieldDescriptor. Any other descriptor type leaves the
                    ' start-date default and ascending order in place.
                    If CurrentActivitySort Is Nothing Then
                    Else
                        Dim fd As Act.Framework.FieldDescriptor = CurrentActivitySort(0).Property
                        If TypeOf (fd) Is Act.Framework.Activities.ActivityFieldDescriptor Then
                            orderBy = fd
                            sortOrder = CurrentActivitySort(0).Order
                        End If
                    End If


                    ' VB's And binds tighter than Or, so this reads Calendar Or
                    ' Timeline_Horizontal Or (Summary And ACTIVITY table And bottom panel
                    ' visible). Calendar and horizontal timeline modes always enter, while Summary
                    ' mode enters only when the bottom filter panel is shown.
                    If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Calendar Or _
                        Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Timeline_Horizontal Or _
                        Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Summary And Me.HostTableName = ACTData.ACTTableName.ACTIVITY And UiPanelGroupBottom.Visible = True Then

                        ' Type rules come from whichever custom filter grid is bound to the
                        ' activity type picklist, and filter 1 wins when both are. The priority
                        ' block below is tested on its own, so filter 1 on types and filter 2 on
                        ' priorities fills both rule tables.
                        If Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom1Picklist") = "ACTIVITY ACTIVITY_TYPE" Then

                            ' The saved selection sits under EntityName.Filter1.<field
                            ' name>.Selected, where the field name is itself read from the
                            ' CurrentCustom1FieldName preference.
                            Dim tempselected1 As String = Preferences.GetValue(Me.EntityName & ".Filter1." & Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected")

                            ' Every row of the picklist grid is visited, checked or not; the
                            ' enabled state comes solely from the saved selection string and not
                            ' from the row's check box.
                            For Each ggi1 As Janus.Windows.GridEX.GridEXRow In Me.GridEX_Custom1.GetRows
                                dr = RulesDs1.Tables(0).NewRow
                                dr("Column2") = DirectCast(ggi1.DataRow, Act.Framework.PickLists.PickListItem).Value
                                ' The selection is a colon-delimited list. With ":Call:Meeting:"
                                ' the item Call matches ":Call:" and is enabled, while an item
                                ' Callback is not, because the colons stop partial matches.
                                ' "<<ALL>>" or an empty selection enables every item.
                                If tempselected1 = "<<ALL>>" Or tempselected1 = String.Empty Then
                                    dr("isEnabled") = True
                                Else
                                    dr("isEnabled") = tempselected1.Contains(":" & DirectCast(ggi1.DataRow, Act.Framework.PickLists.PickListItem).Value.ToString & ":")
                                End If

                                ' The picklist item's text is matched against each activity type
                                ' name to obtain the type id. If several types share that name,
                                ' the last match wins.
                                Dim acts2 As Act.Framework.Activities.ActivityType() = Me.HostFramework.Activities.GetActivityTypes(False)
                                For Each act2 As Act.Framework.Activities.ActivityType In acts2
                                    If DirectCast(ggi1.DataRow, Act.Framework.PickLists.PickListItem).Value = act2.Name Then
                                        dr("Key") = act2.ActivityTypeId
                                    End If
                                Next
                                ' Rows whose text matched no activity type still have no Key and
                                ' are left out of the rule table.
                                If dr("Key") Is System.DBNull.Value Then
                                Else
                                    RulesDs1.Tables(0).Rows.Add(dr)
                                End If
                            Next

                        ElseIf Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom2Picklist") = "ACTIVITY ACTIVITY_TYPE" Then

                            ' Same as above for custom filter 2, whose saved selection sits under
                            ' the Filter2 key.
                            Dim tempselected2 As String = Preferences.GetValue(Me.EntityName & ".Filter2." & Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected")

                            For Each ggi1 As Janus.Windows.GridEX.GridEXRow In Me.GridEX_Custom2.GetRows
                                dr = RulesDs1.Tables(0).NewRow
                                dr("Column2") = DirectCast(ggi1.DataRow, Act.Framework.PickLists.PickListItem).Value
                                If tempselected2 = "<<ALL>>" Or tempselected2 = String.Empty Then
                                    dr("isEnabled") = True
                                Else
                                    dr("isEnabled") = tempselected2.Contains(":" & DirectCast(ggi1.DataRow, Act.Framework.PickLists.PickListItem).Value.ToString & ":")
                                End If

                                Dim acts2 As Act.Framework.Activities.ActivityType() = Me.HostFramework.Activities.GetActivityTypes(False)
                                For Each act2 As Act.Framework.Activities.ActivityType In acts2
                                    If DirectCast(ggi1.DataRow, Act.Framework.PickLists.PickListItem).Value = act2.Name Then
                                        dr("Key") = act2.ActivityTypeId
                                    End If
                                Next

                                If dr("Key") Is System.DBNull.Value Then
                                Else
                                    RulesDs1.Tables(0).Rows.Add(dr)
                                End If
                            Next
                        End If

                        ' Priority rules are built the same way: item text is matched against
                        ' priority names and the priority Id is stored as Key, again preferring
                        ' custom filter 1 over filter 2.
                        If Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom1Picklist") = "ACTIVITY PRIORITY" Then

                            Dim tempselected1 As String = Preferences.GetValue(Me.EntityName & ".Filter1." & Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected")

                            For Each ggi2 As Janus.Windows.GridEX.GridEXRow In Me.GridEX_Custom1.GetRows
                                dr = RulesDs2.Tables(0).NewRow
                                dr("Column2") = DirectCast(ggi2.DataRow, Act.Framework.PickLists.PickListItem).Value
                                If tempselected1 = "<<ALL>>" Or tempselected1 = String.Empty Then
                                    dr("isEnabled") = True
                                Else
                                    dr("isEnabled") = tempselected1.Contains(":" & DirectCast(ggi2.DataRow, Act.Framework.PickLists.PickListItem).Value.ToString & ":")
                                End If

                                Dim actPs2 As Act.Framework.Activities.ActivityPriority() = Me.HostFramework.Activities.GetActivityPriorities(True)
                                For Each actP2 As Act.Framework.Activities.ActivityPriority In actPs2
                                    If DirectCast(ggi2.DataRow, Act.Framework.PickLists.PickListItem).Value = actP2.Name Then
                                        dr("Key") = actP2.Id
                                    End If
                                Next

                                ' Items that matched no priority name are left out the same way.
                                If dr("Key") Is System.DBNull.Value Then
                                Else
                                    RulesDs2.Tables(0).Rows.Add(dr)
                                End If
                            Next

                        ElseIf Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom2Picklist") = "ACTIVITY PRIORITY" Then

                            Dim tempselected2 As String = Preferences.GetValue(Me.EntityName & ".Filter2." & Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected")

                            For Each ggi2 As Janus.Windows.GridEX.GridEXRow In Me.GridEX_Custom2.GetRows
                                dr = RulesDs2.Tables(0).NewRow
                                dr("Column2") = DirectCast(ggi2.DataRow, Act.Framework.PickLists.PickListItem).Value
                                If tempselected2 = "<<ALL>>" Or tempselected2 = String.Empty Then
                                    dr("isEnabled") = True
                                Else
                                    dr("isEnabled") = tempselected2.Contains(":" & DirectCast(ggi2.DataRow, Act.Framework.PickLists.PickListItem).Value.ToString & ":")
                                End If

                                Dim actPs2 As Act.Framework.Activities.ActivityPriority() = Me.HostFramework.Activities.GetActivityPriorities(True)
                                For Each actP2 As Act.Framework.Activities.ActivityPriority In actPs2
                                    If DirectCast(ggi2.DataRow, Act.Framework.PickLists.PickListItem).Value = actP2.Name Then
                                        dr("Key") = actP2.Id
                                    End If
                                Next

                                If dr("Key") Is System.DBNull.Value Then
                                Else
                                    RulesDs2.Tables(0).Rows.Add(dr)
                                End If
                            Next
                        End If

                        ' This field decides which date column the From/To range applies to. The
                        ' combo value picks start, end, create or edit time, and any other value
                        ' keeps start time.
                        Dim tempOrderby As New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.StartDateTime)
                        Select Case cboFilterDateRange.SelectedItem.value
                            Case "START_DATE_TIME"
                                tempOrderby = New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.StartDateTime)
                            Case "END_DATE_TIME"
                                tempOrderby = New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.EndDateTime)
                            Case "CREATE_DATE"
                                tempOrderby = New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.CreateDateTime)
                            Case "EDIT_DATE"
                                tempOrderby = New Act.Framework.Activities.ActivityFieldDescriptor(Act.Framework.Activities.ActivityField.EditDateTime)
                        End Select

                        ' Both bounds come from the stored date-range preferences through
                        ' GetDateFromPrefs.
                        Dim DateTimeFrom As DateTime = GetDateFromPrefs(Gallanex.Common.Utilities.GallanexEnumorators.DateRangePosition.First)
                        Dim DateTimeTo As DateTime = GetDateFromPrefs(Gallanex.Common.Utilities.GallanexEnumorators.DateRangePosition.Second)
                        Dim Impactstring As String = ""
                        Try
                            ' A failing ToString is ignored, which leaves an empty string that
                            ' never matches the calendar type name.
                            If Not ImpactforACT Is Nothing Then Impactstring = ImpactforACT.ToString
                        Catch ex As Exception : End Try
                        ' When ImpactforACT is the calendar view type, the refresh stops before
                        ' querying and returns False, leaving CurrentActivityList and the binding
                        ' untouched.
                        If Impactstring = "Gallanex.Common.Views.UsrViewCalendar" Then Exit Function

                        ' Passes the date column for the range (tempOrderby), the sort column and
                        ' direction (orderBy, sortOrder), both rule tables, the shared
                        ' available-users rules and the four show flags. FirstInstanceRestriction
                        ' is set to Off.
                        CurrentActivityList = Gallanex.Common.Classes.Activities.GetActivityList(Me.HostFramework, tempOrderby, DateTimeFrom, DateTimeTo, RulesDs1, RulesDs2, dsAvailableUsers, showCompleted2, showPrivate2, showTimeless2, showOutlook2, Act.Framework.Activities.FirstInstanceRestriction.Off, orderBy, sortOrder)


                    ElseIf Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Grid_Single_Tab Or Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Badged_Grid Then

                        ' Grid and badged-grid modes ignore the picklist filters: every activity
                        ' type and every priority is added as an enabled rule.
                        For Each act2 As Act.Framework.Activities.ActivityType In HostFramework.Activities.GetActivityTypes(False)
                            dr = RulesDs1.Tables(0).NewRow
                            dr("Column2") = act2.Name
                            dr("isEnabled") = True
                            dr("Key") = act2.ActivityTypeId
                            RulesDs1.Tables(0).Rows.Add(dr)
                        Next

                        For Each actP2 As Act.Framework.Activities.ActivityPriority In HostFramework.Activities.GetActivityPriorities(True)
                            dr = RulesDs2.Tables(0).NewRow
                            dr("Column2") = actP2.Name
                            dr("isEnabled") = True
                            dr("Key") = actP2.Id
                            RulesDs2.Tables(0).Rows.Add(dr)
                        Next

                        ' This writes TRUE into isEnabled of the shared dsAvailableUsers table
                        ' itself. Every user therefore counts as enabled for this query, and the
                        ' stored flags stay changed afterwards.
                        For Each userpickrow As DataRow In dsAvailableUsers.Tables("Rules").Rows
                            userpickrow("isEnabled") = "TRUE"
                        Next

                        Dim startDate As String

                        ' The bounds are held as text and turned back into dates with CDate for
                        ' the contact query, so they round-trip through the current culture's date
                        ' format.
                        startDate = GetDateFromPrefs(DateRangePosition.First).ToString
                        Dim endDate As String

                        endDate = GetDateFromPrefs(DateRangePosition.Second).ToString

                        ' The single-tab grid ignores the saved date range and spans from the
                        ' framework's minimum to its maximum small date-time values.
                        If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Grid_Single_Tab Then
                            Dim minS1 As String = HostFramework.Activities.MIN_SMALL_DATE_TIME
                            Dim maxS1 As String = HostFramework.Activities.MAX_SMALL_DATE_TIME
                            startDate = DateTime.Parse(minS1)
                            endDate = DateTime.Parse(maxS1)
                        End If

                        ' The helper is chosen by tab and given the host's current contact,
                        ' company, group or opportunity. The Activities tab matches none of these
                        ' and leaves CurrentActivityList as it was.
                        If Me.EntityTabMode = GallanexEnumorators.EntityTabMode.Contacts Then
                            CurrentActivityList = Gallanex.Common.Classes.Activities.GetActivitiesForContact(Me.HostFramework, Me.HostApplication.ApplicationState.CurrentContact, CDate(startDate), CDate(endDate), RulesDs1, RulesDs2, dsAvailableUsers, showCompleted2, showPrivate2, showTimeless2, Act.Framework.Activities.FirstInstanceRestriction.Off, orderBy, sortOrder)
                        ElseIf Me.EntityTabMode = GallanexEnumorators.EntityTabMode.Companies Then
                            ' Company, group and opportunity queries always use the full small
                            ' date-time range, so for a badged grid only the contact tab honours
                            ' the saved date range.
                            CurrentActivityList = Gallanex.Common.Classes.Activities.GetActivitiesforCompany(Me.HostFramework, Me.HostApplication.ApplicationState.CurrentCompany, Me.HostFramework.Activities.MIN_SMALL_DATE_TIME, Me.HostFramework.Activities.MAX_SMALL_DATE_TIME, RulesDs1, RulesDs2, dsAvailableUsers, showCompleted2, showPrivate2, showTimeless2, Act.Framework.Activities.FirstInstanceRestriction.Off, orderBy, sortOrder)
                        ElseIf Me.EntityTabMode = GallanexEnumorators.EntityTabMode.Groups Then
                            CurrentActivityList = Gallanex.Common.Classes.Activities.GetActivitiesforGroup(Me.HostFramework, Me.HostApplication.ApplicationState.CurrentGroup, Me.HostFramework.Activities.MIN_SMALL_DATE_TIME, Me.HostFramework.Activities.MAX_SMALL_DATE_TIME, RulesDs1, RulesDs2, dsAvailableUsers, showCompleted2, showPrivate2, showTimeless2, Act.Framework.Activities.FirstInstanceRestriction.Off, orderBy, sortOrder)
                        ElseIf Me.EntityTabMode = GallanexEnumorators.EntityTabMode.Opportunities Then
                            CurrentActivityList = Gallanex.Common.Classes.Activities.GetActivitiesforOpportunity(Me.HostFramework, Me.HostApplication.ApplicationState.CurrentOpportunity, Me.HostFramework.Activities.MIN_SMALL_DATE_TIME, Me.HostFramework.Activities.MAX_SMALL_DATE_TIME, RulesDs1, RulesDs2, dsAvailableUsers, showCompleted2, showPrivate2, showTimeless2, Act.Framework.Activities.FirstInstanceRestriction.Off, orderBy, sortOrder)
                        End If

                    End If

                    ' A Nothing list leaves the previous DataSource bound rather than clearing the
                    ' grid.
                    If Not CurrentActivityList Is Nothing Then
                        EntityBindingSource.DataSource = CurrentActivityList
                    End If

                ' Builds a CompanyLookup stage by stage. The first active filter starts it with
                ' LookupCompaniesReplace, and each later filter passes the previous lookup to
                ' LookupCompaniesNarrow.
                Case ACTData.ACTTableName.COMPANY

                    ' Skipped entirely, with result staying True, when the host has no current
                    ' company list.
                    If Not HostApplication.ApplicationState.CurrentCompanyList Is Nothing Then
                        Dim company As Act.Framework.Lookups.CompanyLookup
                        company = Nothing

                        'check the query and narrow it by each criteria

                        If PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateRange") <> "0" Then
                            ' A stored range other than "0" turns on the date filter. When no date
                            ' field is stored, CREATE_DATE is used and written back, so later
                            ' calls read the same field.
                            Dim datePrefName As String = PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateField")
                            If datePrefName = String.Empty Then
                                datePrefName = "CREATE_DATE"
                                PreferencesEntity.SetValue(Me.EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
                            End If
                            Dim dateFrom = GetDateFromPrefs(DateRangePosition.First)
                            Dim dateTo = GetDateFromPrefs(DateRangePosition.Second)

                            ' The stored field name is resolved to a company field descriptor and
                            ' then to a lookup column, which both date criteria target.
                            Dim cfdLocal As Act.Framework.Companies.CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(datePrefName, HostFramework)

                            Dim ccLocal As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(cfdLocal)
                            Dim crit2 As Act.Framework.Lookups.Criteria()

                            ' Two criteria bound the column inclusively, from dateFrom with
                            ' GreaterThanEquals to dateTo with LessThanEquals, joined by
                            ' AndOperator. The bounds are passed as DateTime text.
                            crit2 = New Act.Framework.Lookups.Criteria() { _
                             New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.OpenParentheses, 1, 0, ccLocal, Act.Framework.Lookups.OperatorEnum.GreaterThanEquals, dateFrom.ToString), _
                             New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AndOperator, 0, 1, ccLocal, Act.Framework.Lookups.OperatorEnum.LessThanEquals, dateTo.ToString)}

                            ' company is still Nothing at this point, so the date filter always
                            ' starts a fresh lookup.
                            If company Is Nothing Then
                                company = HostFramework.Lookups.LookupCompaniesReplace(crit2)
                            Else
                                company = HostFramework.Lookups.LookupCompaniesNarrow(crit2, company)
                            End If

                        End If

                        ' An empty field name means custom filter 1 is not configured, and this
                        ' stage is skipped.
                        Dim custom1 As String = Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom1FieldName")

                        If custom1 <> "" Then
                            ' When every row of the filter grid is checked, no criteria are added:
                            ' 5 rows with 5 checked skips this stage.
                            If Me.GridEX_Custom1.RowCount <> Me.GridEX_Custom1.GetCheckedRows.Length Then

                                Dim cfd As Act.Framework.Companies.CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(custom1, HostFramework)

                                Dim custom As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(cfd)

                                Dim critsC As New List(Of Criteria)

                                ' The saved colon-delimited selection decides which checked rows
                                ' still count.
                                Dim tempselected1 As String = Preferences.GetValue(Me.EntityName & ".Filter1." & Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected")


                                If Not GridEX_Custom1.RowCount = GridEX_Custom1.GetCheckedRows.Length Then
                                    ' Each checked row is re-checked against the saved selection,
                                    ' and a row checked in the grid but missing from the string is
                                    ' unchecked here and adds nothing. Each kept row adds an
                                    ' OR-joined Equals criterion on the row's second cell, so kept
                                    ' rows A and C give A OR C.
                                    For Each ggi1 As Janus.Windows.GridEX.GridEXRow In Me.GridEX_Custom1.GetCheckedRows
                                        ggi1.IsChecked = tempselected1.Contains(":" & DirectCast(ggi1.DataRow, Act.Framework.PickLists.PickListItem).Value.ToString & ":")
                                        If ggi1.IsChecked Then
                                            critsC.Add(New Criteria(LogicalOperator.OrOperator, 0, 0, custom, OperatorEnum.Equals, ggi1.Cells(1).Value))
                                        End If
                                    Next
                                    Dim crit() As Criteria = critsC.ToArray
                                    ' The last criterion's operator becomes CloseParentheses to
                                    ' end the OR group; for A, C the array reads A with Or, then C
                                    ' closing the group.
                                    crit(crit.Length - 1).LogicalOperator = LogicalOperator.CloseParentheses

                                    If company Is Nothing Then
                                        company = HostFramework.Lookups.LookupCompaniesReplace(crit)
                                    Else
                                        company = HostFramework.Lookups.LookupCompaniesNarrow(crit, company)
                                    End If

                                End If

                            End If
                        End If

                        ' Custom filter 2 works the same way, reading its selection from the
                        ' Filter2 key.
                        Dim custom2 As String = Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom2FieldName")

                        If custom2 <> "" Then
                            If Me.GridEX_Custom2.RowCount <> Me.GridEX_Custom2.GetCheckedRows.Length Then
                                Dim cfd As Act.Framework.Companies.CompanyFieldDescriptor = Gallanex.Common.Classes.Companies.GetCompanyFieldDescriptorByANY(custom2, HostFramework)
                                Dim custom As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(cfd)

                                Dim critsD As New List(Of Criteria)

                                Dim tempselected1 As String = Preferences.GetValue(Me.EntityName & ".Filter2." & Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected")

                                For Each ggi1 As Janus.Windows.GridEX.GridEXRow In Me.GridEX_Custom2.GetCheckedRows
                                    ggi1.IsChecked = tempselected1.Contains(":" & DirectCast(ggi1.DataRow, Act.Framework.PickLists.PickListItem).Value.ToString & ":")
                                    If ggi1.IsChecked Then
                                        critsD.Add(New Criteria(LogicalOperator.OrOperator, 0, 0, custom, OperatorEnum.Equals, ggi1.Cells(1).Value))
                                    End If
                                Next
                                Dim crit() As Criteria = critsD.ToArray
                                crit(crit.Length - 1).LogicalOperator = LogicalOperator.CloseParentheses

                                If company Is Nothing Then
                                    company = HostFramework.Lookups.LookupCompaniesReplace(crit)
                                Else
                                    company = HostFramework.Lookups.LookupCompaniesNarrow(crit, company)
                                End If

                            End If
                        End If

                        ' The number of selected users is compared with AryUsers.Count when
                        ' Calendar.OnlyActiveUsers is TRUE, otherwise with the row count of the
                        ' available-users rule table. Equal counts mean every user is selected,
                        ' and no manager criterion is added.
                        Dim usercount As Integer
                        If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
                            usercount = Me.AryUsers.Count
                        Else
                            usercount = dsAvailableUsers.Tables("Rules").Rows.Count
                        End If
                        If GridEX_AvailUsersSelectedCount() = usercount Then
                        Else

                            'filter companies by manager
                            Dim cfd3 As Act.Framework.Companies.CompanyFieldDescriptor = HostFramework.Companies.GetCompanyFieldDescriptor("TBL_COMPANY.MANAGERUSERNAME", True)
                            ' The column is TBL_COMPANY.MANAGERUSERNAME, so companies are kept by
                            ' their manager's user name.
                            Dim custom3 As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(cfd3)
                            Dim critsE As New List(Of Criteria)
                            ' Each enabled AryUsers entry adds an OR-joined Equals criterion whose
                            ' value is the entry's Key.
                            For Each ggi1 As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition In Me.AryUsers
                                If ggi1.Enabled = True Then
                                    critsE.Add(New Criteria(LogicalOperator.OrOperator, 0, 0, custom3, OperatorEnum.Equals, ggi1.Key))
                                End If

                            Next

                            Dim crita() As Criteria = critsE.ToArray
                            ' As with the picklist filters, the last criterion closes the OR
                            ' group.
                            crita(crita.Length - 1).LogicalOperator = LogicalOperator.CloseParentheses

                            If company Is Nothing Then
                                company = HostFramework.Lookups.LookupCompaniesReplace(crita)
                            Else
                                company = HostFramework.Lookups.LookupCompaniesNarrow(crita, company)
                            End If

                        End If

                        'filter row values
                        If Me.usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then

                            ' This stage runs only when the grid's filter mode is Automatic, and
                            ' it turns each visible filter-row entry into criteria.
                            Dim critsR As New List(Of Criteria)

                            ' The current row is set to -2 before the loop, and GetValue below
                            ' reads each column from that row position as the filter-row entry.
                            usrGridExGeneric.GridEX.Row = -2

                            For Each column As Janus.Windows.GridEX.GridEXCell In usrGridExGeneric.GridEX.FilterRow.Cells
                                If column.Column.Visible = True Then

                                    ' DBNull is turned into an empty string, so the IsNullOrEmpty
                                    ' test below treats blank and null entries alike.
                                    Dim dBNullTest As Object = usrGridExGeneric.GridEX.GetValue(column.Column)
                                    If dBNullTest Is System.DBNull.Value Then
                                        dBNullTest = String.Empty
                                    End If

                                    ' A column takes part when its entry has text, or when its
                                    ' comparison is IsEmpty, IsNull, IsNotEmpty or IsNotNull,
                                    ' which need no value. A blank entry with an Equal comparison
                                    ' adds nothing.
                                    If (Not String.IsNullOrEmpty(dBNullTest)) Or column.Column.FilterRowComparison = ConditionOperator.IsEmpty Or column.Column.FilterRowComparison = ConditionOperator.IsNull Or column.Column.FilterRowComparison = ConditionOperator.IsNotEmpty Or column.Column.FilterRowComparison = ConditionOperator.IsNotNull Then

                                        ' The column's Tag is passed as the field to filter on,
                                        ' together with the comparison chosen in the filter row
                                        ' and the entered value as text.
                                        Gallanex.Common.Views.usrViewGeneric.AddCriteriaToArray(critsR, column.Column.Tag, column.Column.FilterRowComparison, dBNullTest, ValueEnum.Text)

                                    End If
                                End If
                            Next

                            ' Only a non-empty list starts or narrows the lookup, and its last
                            ' criterion closes the group as in the other stages.
                            If critsR.Count > 0 Then
                                Dim crit() As Criteria = critsR.ToArray
                                crit(crit.Length - 1).LogicalOperator = LogicalOperator.CloseParentheses
                                If crit.Length > 0 Then

                                    If company Is Nothing Then
                                        company = HostFramework.Lookups.LookupCompaniesReplace(crit)
                                    Else
                                        company = HostFramework.Lookups.LookupCompaniesNarrow(crit, company)
                                    End If

                                End If
                            End If
                        End If

                        ' A non-Nothing lookup means at least one filter stage ran; otherwise the
                        ' else branch falls back to the host's own query.
                        If Not company Is Nothing Then

                            ' The filtered companies are fetched with the view's sort criteria,
                            ' which shows whether anything matched.
                            CurrentCompanyList = company.GetCompanies(Me.EntitySortCriteria)
                            If CurrentCompanyList.Count > 0 Then

                                'remove handlers
                                RemoveHandler HostApplication.CurrentCompanyListChanged, AddressOf RefreshCompanyListEventHandler

                                ' The handler is detached around this call, so a
                                ' CurrentCompanyListChanged raised while the host applies the
                                ' lookup does not reach RefreshCompanyListEventHandler; it is
                                ' attached again right after.
                                HostApplication.UILookupManager.LookupCompanies(company, True)

                                AddHandler HostApplication.CurrentCompanyListChanged, AddressOf RefreshCompanyListEventHandler

                                result = True
                            Else
                                ' An empty result clears the grid instead of handing an empty
                                ' lookup to the host, and the function reports False.
                                Me.usrGridExGeneric.GridEX.DataSource = Nothing
                                result = False
                            End If

                        Else

                            Dim result1 As Boolean = False

                            'remove handlers
                            RemoveHandler HostApplication.CurrentCompanyListChanged, AddressOf RefreshCompanyListEventHandler

                            ' No filter is active here. A simple company query with QueryType 0 is
                            ' left alone, and any other simple query type is replaced by a lookup
                            ' of all companies.
                            If TypeOf HostApplication.ApplicationState.CurrentCompanyQuery Is Act.UI.UILookupManager.SimpleCompanyQuery Then
                                If DirectCast(HostApplication.ApplicationState.CurrentCompanyQuery, Act.UI.UILookupManager.SimpleCompanyQuery).QueryType = 0 Then

                                Else
                                    HostApplication.UILookupManager.LookupAllCompanies()
                                End If
                            Else
                                ' For any other query, pending CurrentLookupCriteria run as a
                                ' fresh lookup, which is pushed to the host unless exactly one
                                ' company matched. Without pending criteria, all companies are
                                ' looked up.
                                If Me.CurrentLookupCriteria Is Nothing Then
                                    HostApplication.UILookupManager.LookupAllCompanies()
                                Else
                                    company = HostFramework.Lookups.LookupCompaniesReplace(Me.CurrentLookupCriteria)

                                    If company.GetCompanies.Count = 1 Then
                                    Else
                                        HostApplication.UILookupManager.LookupCompanies(company, True)
                                    End If

                                End If
                            End If

                            AddHandler HostApplication.CurrentCompanyListChanged, AddressOf RefreshCompanyListEventHandler

                            result = True

                        End If

                    End If

                ' Campaigns are not refreshed here, and the function returns True.
                Case ACTData.ACTTableName.CAMPAIGN

                ' Uses the same staged Replace/Narrow filtering as companies, with contact field
                ' descriptors and LookupContactsReplace called with True, True.
                Case ACTData.ACTTableName.CONTACT

                    If Not HostApplication.ApplicationState.CurrentContactList Is Nothing Then

                        Dim contact As Act.Framework.Lookups.ContactLookup
                        contact = Nothing

                        'check the query and narrow it by each criteria

                        If PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateRange") <> "0" Then
                            Dim datePrefName As String = PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateField")
                            If datePrefName = String.Empty Then
                                datePrefName = "CREATE_DATE"
                                PreferencesEntity.SetValue(Me.EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
                            End If
                            Dim dateFrom = GetDateFromPrefs(DateRangePosition.First)
                            Dim dateTo = GetDateFromPrefs(DateRangePosition.Second)

                            Dim cfdLocal As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(datePrefName, HostFramework)

                            Dim ccLocal As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(cfdLocal)

                            Dim crit2 As Act.Framework.Lookups.Criteria()
                            crit2 = New Act.Framework.Lookups.Criteria() { _
                             New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.OpenParentheses, 1, 0, ccLocal, Act.Framework.Lookups.OperatorEnum.GreaterThanEquals, dateFrom.ToString), _
                             New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AndOperator, 0, 1, ccLocal, Act.Framework.Lookups.OperatorEnum.LessThanEquals, dateTo.ToString)}

                            If contact Is Nothing Then
                                contact = HostFramework.Lookups.LookupContactsReplace(crit2, True, True)
                            Else
                                contact = HostFramework.Lookups.LookupContactsNarrow(crit2, contact)
                            End If

                        End If

                        ' Custom filter 1 for contacts: same checked-row reconciliation against
                        ' the Filter1 selection as for companies.
                        Dim custom1 As String = Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom1FieldName")

                        If custom1 <> "" Then
                            If Me.GridEX_Custom1.RowCount <> Me.GridEX_Custom1.GetCheckedRows.Length Then

                                Dim cfd As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(custom1, HostFramework)
                                Dim custom As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(cfd)

                                Dim critsC As New List(Of Criteria)
                                Dim tempselected1 As String = Preferences.GetValue(Me.EntityName & ".Filter1." & Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected")

                                If Not GridEX_Custom1.RowCount = GridEX_Custom1.GetCheckedRows.Length Then
                                    For Each ggi1 As Janus.Windows.GridEX.GridEXRow In Me.GridEX_Custom1.GetCheckedRows
                                        ggi1.IsChecked = tempselected1.Contains(":" & DirectCast(ggi1.DataRow, Act.Framework.PickLists.PickListItem).Value.ToString & ":")
                                        If ggi1.IsChecked Then
                                            critsC.Add(New Criteria(LogicalOperator.OrOperator, 0, 0, custom, OperatorEnum.Equals, ggi1.Cells(1).Value))
                                        End If
                                    Next
                                    Dim crit() As Criteria = critsC.ToArray
                                    crit(crit.Length - 1).LogicalOperator = LogicalOperator.CloseParentheses

                                    If contact Is Nothing Then
                                        contact = HostFramework.Lookups.LookupContactsReplace(crit, True, True)
                                    Else
                                        contact = HostFramework.Lookups.LookupContactsNarrow(crit, contact)
                                    End If

                                End If

                            End If

                        End If

                        Dim custom2 As String = Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom2FieldName")

                        If custom2 <> "" Then
                            If Me.GridEX_Custom2.RowCount <> Me.GridEX_Custom2.GetCheckedRows.Length Then
                                Dim cfd As Act.Framework.Contacts.ContactFieldDescriptor = Gallanex.Common.Classes.Contacts.GetContactFieldDescriptorByANY(custom2, HostFramework)
                                Dim custom As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(cfd)

                                Dim critsD As New List(Of Criteria)

                                Dim tempselected1 As String = Preferences.GetValue(Me.EntityName & ".Filter2." & Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected")

                                For Each ggi1 As Janus.Windows.GridEX.GridEXRow In Me.GridEX_Custom2.GetCheckedRows

                                    ggi1.IsChecked = tempselected1.Contains(":" & DirectCast(ggi1.DataRow, Act.Framework.PickLists.PickListItem).Value.ToString & ":")
                                    If ggi1.IsChecked Then
                                        critsD.Add(New Criteria(LogicalOperator.OrOperator, 0, 0, custom, OperatorEnum.Equals, ggi1.Cells(1).Value))
                                    End If

                                Next
                                Dim crit() As Criteria = critsD.ToArray
                                crit(crit.Length - 1).LogicalOperator = LogicalOperator.CloseParentheses

                                If contact Is Nothing Then
                                    contact = HostFramework.Lookups.LookupContactsReplace(crit, True, True)
                                Else
                                    contact = HostFramework.Lookups.LookupContactsNarrow(crit, contact)
                                End If

                            End If

                        End If

                        Dim usercount As Integer
                        If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
                            usercount = Me.AryUsers.Count
                        Else
                            usercount = dsAvailableUsers.Tables("Rules").Rows.Count
                        End If
                        ' Manager filter on TBL_CONTACT.MANAGERUSERNAME, added only when not every
                        ' user is selected.
                        If GridEX_AvailUsersSelectedCount() = usercount Then
                        Else

                            'filter contacts by manager
                            Dim cfd3 As Act.Framework.Contacts.ContactFieldDescriptor = HostFramework.Contacts.GetContactFieldDescriptor("TBL_CONTACT.MANAGERUSERNAME", True)
                            Dim custom3 As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(cfd3)
                            Dim critsE As New List(Of Criteria)

                            For Each ggi1 As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition In Me.AryUsers
                                If ggi1.Enabled = True Then
                                    critsE.Add(New Criteria(LogicalOperator.OrOperator, 0, 0, custom3, OperatorEnum.Equals, ggi1.Key))
                                End If

                            Next

                            Dim crita() As Criteria = critsE.ToArray
                            crita(crita.Length - 1).LogicalOperator = LogicalOperator.CloseParentheses

                            If contact Is Nothing Then
                                contact = HostFramework.Lookups.LookupContactsReplace(crita, True, True)
                            Else
                                contact = HostFramework.Lookups.LookupContactsNarrow(crita, contact)
                            End If


                        End If

                        'filter row values
                        If Me.usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then
                            Dim critsR As New List(Of Criteria)

                            ' Same filter-row stage as for companies; the current row is moved to
                            ' -2 before the values are read.
                            usrGridExGeneric.GridEX.Row = -2
                            For Each column As Janus.Windows.GridEX.GridEXCell In usrGridExGeneric.GridEX.FilterRow.Cells

                                If column.Column.Visible = True Then

                                    Dim dBNullTest As Object = usrGridExGeneric.GridEX.GetValue(column.Column)
                                    If dBNullTest Is System.DBNull.Value Then
                                        dBNullTest = String.Empty
                                    End If

                                    If (Not String.IsNullOrEmpty(dBNullTest)) Or column.Column.FilterRowComparison = ConditionOperator.IsEmpty Or column.Column.FilterRowComparison = ConditionOperator.IsNull Or column.Column.FilterRowComparison = ConditionOperator.IsNotEmpty Or column.Column.FilterRowComparison = ConditionOperator.IsNotNull Then

                                        Gallanex.Common.Views.usrViewGeneric.AddCriteriaToArray(critsR, column.Column.Tag, column.Column.FilterRowComparison, dBNullTest, ValueEnum.Text)

                                    End If
                                End If

                            Next

                            If critsR.Count > 0 Then
                                Dim crit() As Criteria = critsR.ToArray

                                crit(crit.Length - 1).LogicalOperator = LogicalOperator.CloseParentheses
                                If crit.Length > 0 Then

                                    If contact Is Nothing Then
                                        contact = HostFramework.Lookups.LookupContactsReplace(crit, True, True)
                                    Else
                                        contact = HostFramework.Lookups.LookupContactsNarrow(crit, contact)
                                    End If

                                End If
                            End If

                        End If

                        Dim ts As New System.Diagnostics.Stopwatch

                        If Not contact Is Nothing Then

                            Dim bisDataAvailable As Boolean = True

                            If Me.CurrentLookupCriteria Is Nothing Then
                            Else
                                ' Pending CurrentLookupCriteria add one more narrowing stage after
                                ' the preference filters. They are cleared once the contacts are
                                ' fetched, so they apply only once.
                                contact = HostFramework.Lookups.LookupContactsNarrow(Me.CurrentLookupCriteria, contact)
                            End If


                            Dim ts1 As New System.Diagnostics.Stopwatch

                            ts1.Start()
                            ' Contacts are fetched with the view's sort criteria, and the count
                            ' decides what is pushed to the host.
                            CurrentContactList = contact.GetContacts(Me.EntitySortCriteria)
                            ts1.Stop()

                            CurrentLookupCriteria = Nothing

                            If CurrentContactList.Count = 0 Then
                                Me.usrGridExGeneric.GridEX.DataSource = Nothing
                                result = False
                            Else
                                ' When exactly one contact matched and it is the first contact of
                                ' the host's current list, the host is not asked to look it up
                                ' again. Filtering down to the contact already shown first keeps
                                ' the host list as it is, and the result is True.
                                If CurrentContactList.Count = 1 AndAlso HostApplication.ApplicationState.CurrentContactList.Count > 0 AndAlso CurrentContactList(0).ID = HostApplication.ApplicationState.CurrentContactList(0).ID Then
                                    result = True

                                Else

                                    'remove handlers
                                    RemoveHandler HostApplication.CurrentContactListChanged, AddressOf RefreshContactListEventHandler
                                    ts.Start()
                                    ' Same detach and re-attach of the handler around the host
                                    ' lookup as for companies.
                                    HostApplication.UILookupManager.LookupContacts(contact, True)
                                    ts.Stop()

                                    AddHandler HostApplication.CurrentContactListChanged, AddressOf RefreshContactListEventHandler

                                    'in some cases the lookupcontacts in the above line does not seem to cause the handler to fire!

                                    result = True
                                End If

                            End If
                        Else

                            'remove handlers
                            RemoveHandler HostApplication.CurrentContactListChanged, AddressOf RefreshContactListEventHandler

                            ' With no filter active, a simple contact query with QueryType 0 is
                            ' left alone and other simple types look up all contacts. Unlike
                            ' companies, a non-simple query with no pending CurrentLookupCriteria
                            ' triggers no lookup at all.
                            If TypeOf HostApplication.ApplicationState.CurrentContactQuery Is Act.UI.UILookupManager.SimpleContactQuery Then
                                If DirectCast(HostApplication.ApplicationState.CurrentContactQuery, Act.UI.UILookupManager.SimpleContactQuery).QueryType = 0 Then

                                Else
                                    HostApplication.UILookupManager.LookupAllContacts()
                                End If
                            Else
                                If Me.CurrentLookupCriteria Is Nothing Then
                                Else
                                    ' Pending criteria run as a fresh lookup, and a single-contact
                                    ' result is not pushed to the host.
                                    contact = HostFramework.Lookups.LookupContactsReplace(Me.CurrentLookupCriteria, True, True)

                                    If contact.GetContacts.Count = 1 Then
                                    Else
                                        HostApplication.UILookupManager.LookupContacts(contact, True)
                                    End If

                                End If
                            End If

                            AddHandler HostApplication.CurrentContactListChanged, AddressOf RefreshContactListEventHandler

                            result = True

                        End If

                        ' Cleared on both paths, so pending criteria never carry over to the next
                        ' refresh.
                        CurrentLookupCriteria = Nothing


                    End If

                ' Documents are not refreshed here.
                Case ACTData.ACTTableName.DOCUMENT

                ' Uses the same staged filtering with group field descriptors and
                ' LookupGroupsReplace/LookupGroupsNarrow.
                Case ACTData.ACTTableName.GROUP

                    If Not HostApplication.ApplicationState.CurrentGroupList Is Nothing Then
                        Dim group As Act.Framework.Lookups.GroupLookup
                        group = Nothing

                        'check the query and narrow it by each criteria

                        If PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateRange") <> "0" Then
                            Dim datePrefName As String = PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateField")
                            If datePrefName = String.Empty Then
                                datePrefName = "CREATE_DATE"
                                PreferencesEntity.SetValue(Me.EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
                            End If
                            ' The date bounds are turned into text before the criteria are built.
                            Dim DateTimeFrom = GetDateFromPrefs(Gallanex.Common.Utilities.GallanexEnumorators.DateRangePosition.First).ToString
                            Dim DateTimeTo = GetDateFromPrefs(Gallanex.Common.Utilities.GallanexEnumorators.DateRangePosition.Second).ToString
                            Dim dateFrom, dateTo As String
                            dateFrom = DateTimeFrom
                            dateTo = DateTimeTo

                            Dim cfdLocal As Act.Framework.Groups.GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(datePrefName, HostFramework)

                            Dim ccLocal As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(cfdLocal)
                            Dim crit2 As Act.Framework.Lookups.Criteria()
                            crit2 = New Act.Framework.Lookups.Criteria() { _
                             New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.OpenParentheses, 1, 0, ccLocal, Act.Framework.Lookups.OperatorEnum.GreaterThanEquals, dateFrom.ToString), _
                             New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AndOperator, 0, 1, ccLocal, Act.Framework.Lookups.OperatorEnum.LessThanEquals, dateTo.ToString)}

                            If group Is Nothing Then
                                group = HostFramework.Lookups.LookupGroupsReplace(crit2)
                            Else
                                group = HostFramework.Lookups.LookupGroupsNarrow(crit2, group)
                            End If

                        End If


                        Dim custom1 As String = Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom1FieldName")

                        If custom1 <> "" Then
                            If Me.GridEX_Custom1.RowCount <> Me.GridEX_Custom1.GetCheckedRows.Length Then

                                Dim cfd As Act.Framework.Groups.GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(custom1, HostFramework)
                                Dim custom As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(cfd)

                                Dim critsC As New List(Of Criteria)

                                ' The same checked-row reconciliation as for companies, with the
                                ' saved selection held in of1selected.
                                Dim of1selected As String = Preferences.GetValue(Me.EntityName & ".Filter1." & Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected")

                                If Not GridEX_Custom1.RowCount = GridEX_Custom1.GetCheckedRows.Length Then
                                    For Each ggi1 As Janus.Windows.GridEX.GridEXRow In Me.GridEX_Custom1.GetCheckedRows
                                        ggi1.IsChecked = of1selected.Contains(":" & DirectCast(ggi1.DataRow, Act.Framework.PickLists.PickListItem).Value.ToString & ":")
                                        If ggi1.IsChecked Then
                                            critsC.Add(New Criteria(LogicalOperator.OrOperator, 0, 0, custom, OperatorEnum.Equals, ggi1.Cells(1).Value))
                                        End If
                                    Next
                                    Dim crit() As Criteria = critsC.ToArray
                                    crit(crit.Length - 1).LogicalOperator = LogicalOperator.CloseParentheses

                                    If group Is Nothing Then
                                        group = HostFramework.Lookups.LookupGroupsReplace(crit)
                                    Else
                                        group = HostFramework.Lookups.LookupGroupsNarrow(crit, group)
                                    End If

                                End If


                            End If

                        End If


                        Dim custom2a As String = Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom2FieldName")

                        If custom2a <> "" Then
                            If Me.GridEX_Custom2.RowCount <> Me.GridEX_Custom2.GetCheckedRows.Length Then
                                Dim cfd As Act.Framework.Groups.GroupFieldDescriptor = Gallanex.Common.Classes.Groups.GetGroupFieldDescriptorByANY(custom2a, HostFramework)
                                Dim custom As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(cfd)

                                Dim critsD As New List(Of Criteria)

                                Dim tempselected1 As String = Preferences.GetValue(Me.EntityName & ".Filter2." & Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected")

                                For Each ggi1 As Janus.Windows.GridEX.GridEXRow In Me.GridEX_Custom2.GetCheckedRows
                                    ggi1.IsChecked = tempselected1.Contains(":" & DirectCast(ggi1.DataRow, Act.Framework.PickLists.PickListItem).Value.ToString & ":")
                                    If ggi1.IsChecked Then
                                        critsD.Add(New Criteria(LogicalOperator.OrOperator, 0, 0, custom, OperatorEnum.Equals, ggi1.Cells(1).Value))
                                    End If
                                Next

                                Dim crit() As Criteria = critsD.ToArray
                                crit(crit.Length - 1).LogicalOperator = LogicalOperator.CloseParentheses

                                If group Is Nothing Then
                                    group = HostFramework.Lookups.LookupGroupsReplace(crit)
                                Else
                                    group = HostFramework.Lookups.LookupGroupsNarrow(crit, group)
                                End If

                            End If
                        End If

                        Dim usercount As Integer
                        If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
                            usercount = Me.AryUsers.Count
                        Else
                            usercount = dsAvailableUsers.Tables("Rules").Rows.Count
                        End If
                        ' Manager filter on TBL_GROUP.MANAGERUSERNAME, added only when not every
                        ' user is selected.
                        If GridEX_AvailUsersSelectedCount() = usercount Then
                        Else

                            'filter groups by manager
                            Dim cfd3 As Act.Framework.Groups.GroupFieldDescriptor = HostFramework.Groups.GetGroupFieldDescriptor("TBL_GROUP.MANAGERUSERNAME", True)
                            Dim custom3 As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(cfd3)
                            Dim critsE As New List(Of Criteria)

                            For Each ggi1 As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition In Me.AryUsers

                                If ggi1.Enabled = True Then
                                    critsE.Add(New Criteria(LogicalOperator.OrOperator, 0, 0, custom3, OperatorEnum.Equals, ggi1.Key))
                                End If

                            Next

                            Dim crita() As Criteria = critsE.ToArray
                            crita(crita.Length - 1).LogicalOperator = LogicalOperator.CloseParentheses

                            If group Is Nothing Then
                                group = HostFramework.Lookups.LookupGroupsReplace(crita)
                            Else
                                group = HostFramework.Lookups.LookupGroupsNarrow(crita, group)
                            End If


                        End If

                        'filter row values
                        If Me.usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then


                            Dim critsR As New List(Of Criteria)

                            ' Same filter-row stage as for companies, narrowing the group lookup.
                            usrGridExGeneric.GridEX.Row = -2

                            For Each column As Janus.Windows.GridEX.GridEXCell In usrGridExGeneric.GridEX.FilterRow.Cells
                                If column.Column.Visible = True Then

                                    Dim dBNullTest As Object = usrGridExGeneric.GridEX.GetValue(column.Column)
                                    If dBNullTest Is System.DBNull.Value Then
                                        dBNullTest = String.Empty
                                    End If

                                    If (Not String.IsNullOrEmpty(dBNullTest)) Or column.Column.FilterRowComparison = ConditionOperator.IsEmpty Or column.Column.FilterRowComparison = ConditionOperator.IsNull Or column.Column.FilterRowComparison = ConditionOperator.IsNotEmpty Or column.Column.FilterRowComparison = ConditionOperator.IsNotNull Then

                                        Gallanex.Common.Views.usrViewGeneric.AddCriteriaToArray(critsR, column.Column.Tag, column.Column.FilterRowComparison, dBNullTest, ValueEnum.Text)

                                    End If
                                End If

                            Next


                            If critsR.Count > 0 Then
                                Dim crit() As Criteria = critsR.ToArray
                                crit(crit.Length - 1).LogicalOperator = LogicalOperator.CloseParentheses
                                If crit.Length > 0 Then

                                    If group Is Nothing Then
                                        group = HostFramework.Lookups.LookupGroupsReplace(crit)
                                    Else
                                        group = HostFramework.Lookups.LookupGroupsNarrow(crit, group)
                                    End If

                                End If
                            End If

                        End If

                        If Not group Is Nothing Then

                            CurrentGroupList = group.GetGroups(Me.EntitySortCriteria)
                            If CurrentGroupList.Count > 0 Then

                                'remove handlers
                                RemoveHandler HostApplication.CurrentGroupListChanged, AddressOf RefreshGroupListEventHandler

                                ' Unlike companies and contacts, the host receives the fetched
                                ' group list rather than the lookup.
                                HostApplication.UILookupManager.LookupGroups(CurrentGroupList)

                                AddHandler HostApplication.CurrentGroupListChanged, AddressOf RefreshGroupListEventHandler
                                result = True
                            Else
                                Me.usrGridExGeneric.GridEX.DataSource = Nothing
                                result = False
                            End If

                        Else

                            'remove handlers
                            RemoveHandler HostApplication.CurrentGroupListChanged, AddressOf RefreshGroupListEventHandler

                            ' Without any active filter, all groups are looked up whatever the
                            ' host's current query or pending criteria.
                            HostApplication.UILookupManager.LookupAllGroups()

                            AddHandler HostApplication.CurrentGroupListChanged, AddressOf RefreshGroupListEventHandler

                            result = True

                        End If

                    End If

                ' Builds a date filter and fetches histories for the current contact or with no
                ' record restriction into CurrentHistoryList; the binding source is not touched
                ' here.
                Case ACTData.ACTTableName.HISTORY

                    CurrentHistoryList = Nothing

                    Dim bIsDataAvailable As Boolean = True

                    Dim orderBy As Act.Framework.Histories.HistoryFieldDescriptor
                    Dim sortOrder As New ListSortDirection

                    ' The sort column is read from PreferencesEntity. When it is blank,
                    ' CREATE_DATE is used and stored in Preferences.
                    If PreferencesEntity.GetValue("History.SortOrder.Column") = "" Then
                        orderBy = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework)
                        Preferences.SetValue("History.SortOrder.Column", "CREATE_DATE")
                    Else
                        orderBy = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY(PreferencesEntity.GetValue("History.SortOrder.Column"), HostFramework)
                    End If

                    ' A blank order preference gives Descending for this call and stores "0" in
                    ' both preference stores. A stored value is cast to ListSortDirection, where 0
                    ' is Ascending and 1 Descending; non-numeric text makes CInt throw, ending in
                    ' the outer Catch with False.
                    If Preferences.GetValue("History.SortOrder.Order") = "" Then
                        sortOrder = ComponentModel.ListSortDirection.Descending
                        Preferences.SetValue("History.SortOrder.Order", "0")
                        PreferencesEntity.SetValue("History.SortOrder.Order", "0")
                    Else
                        sortOrder = CType(CInt(Preferences.GetValue("History.SortOrder.Order")), ComponentModel.ListSortDirection)
                    End If

                    Dim mySortCriteria As Act.Framework.Histories.HistorySortCriteria()
                    ' Histories are sorted by a single criterion, CREATE_DATE ascending, copied
                    ' from the ArrayList into the one-element array.
                    ReDim mySortCriteria(0)
                    Dim sortArray As New ArrayList

                    Dim sI1 As Act.Framework.Histories.HistoryFieldDescriptor = Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY("CREATE_DATE", HostFramework)
                    Dim sC1 As New Act.Framework.Histories.HistorySortCriteria(sI1, ComponentModel.ListSortDirection.Ascending)
                    sortArray.Add(sC1)

                    sortArray.CopyTo(mySortCriteria)

                    Dim DateTimeFrom As DateTime = GetDateFromPrefs(Gallanex.Common.Utilities.GallanexEnumorators.DateRangePosition.First)
                    Dim DateTimeTo As DateTime = GetDateFromPrefs(Gallanex.Common.Utilities.GallanexEnumorators.DateRangePosition.Second)

                    ' The date column comes from the date-range combo, and both bounds are cut to
                    ' midnight with .Date, so a bound of 15:30 on a day becomes 00:00 of that day.
                    Dim critA = New Act.Framework.DateFilterCriteria(Gallanex.Common.Classes.Histories.GetHistoryFieldDescriptorByANY(Me.cboFilterDateRange.SelectedItem.value, HostFramework), DateTimeFrom.Date, DateTimeTo.Date)
                    critA.UseShortDateTime = False

                    ' The date criterion is wrapped in a FilterClause inside a one-element
                    ' IFilterCriteria array, which is the form passed to GetHistories.
                    Dim crit(0) As Act.Framework.IFilterCriteria

                    crit(0) = New Act.Framework.FilterClause(New Act.Framework.IFilterCriteria() {critA})

                    ' Only the Contacts tab limits histories to the host's current contact; every
                    ' other tab fetches them with no record restriction.
                    If Me.EntityTabMode = GallanexEnumorators.EntityTabMode.Contacts Then
                        CurrentHistoryList = HostFramework.Histories.GetHistories(mySortCriteria, Me.HostApplication.ApplicationState.CurrentContact, crit)
                    Else
                        CurrentHistoryList = HostFramework.Histories.GetHistories(mySortCriteria, crit)
                    End If

                ' History details are not refreshed here.
                Case ACTData.ACTTableName.HISTORY_DETAIL

                ' Uses the same staged filtering through LookupOpportunitiesReplace/Narrow with
                ' mutable field descriptors, plus a numeric mapping for the status field.
                Case ACTData.ACTTableName.OPPORTUNITY

                    If Not HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then
                        ' When the host is showing an explicit selection of opportunities, that
                        ' selection is kept, and the function returns True without applying any
                        ' filter.
                        If TypeOf (HostApplication.ApplicationState.CurrentOpportunityQuery) Is Act.Framework.Lookups.SelectedOpportunityQuery Then
                            Return True
                        End If

                        Dim opportunity As Act.Framework.Lookups.OpportunityLookup
                        opportunity = Nothing

                        'check the query and narrow it by each criteria

                        If PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateRange") <> "0" Then
                            Dim datePrefName As String = PreferencesEntity.GetValue(Me.EntityName & ".Filter.CurrentDateField")
                            If datePrefName = String.Empty Then
                                datePrefName = "CREATE_DATE"
                                PreferencesEntity.SetValue(Me.EntityName & ".Filter.CurrentDateField", "CREATE_DATE")
                            End If
                            Dim DateTimeFrom = GetDateFromPrefs(Gallanex.Common.Utilities.GallanexEnumorators.DateRangePosition.First).ToString
                            Dim DateTimeTo = GetDateFromPrefs(Gallanex.Common.Utilities.GallanexEnumorators.DateRangePosition.Second).ToString
                            Dim dateFrom, dateTo As String
                            dateFrom = DateTimeFrom
                            dateTo = DateTimeTo

                            Dim cfdLocal As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(datePrefName, HostFramework)

                            Dim ccLocal As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(cfdLocal)

                            Dim crit2 As Act.Framework.Lookups.Criteria()
                            ' The bounds go back through DateTime.Parse here, so the criteria
                            ' carry DateTime values rather than text; the ToString/Parse round
                            ' trip uses the current culture both ways.
                            crit2 = New Act.Framework.Lookups.Criteria() { _
                             New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.OpenParentheses, 1, 0, ccLocal, Act.Framework.Lookups.OperatorEnum.GreaterThanEquals, DateTime.Parse(dateFrom.ToString)), _
                             New Act.Framework.Lookups.Criteria(Act.Framework.Lookups.LogicalOperator.AndOperator, 0, 1, ccLocal, Act.Framework.Lookups.OperatorEnum.LessThanEquals, DateTime.Parse(dateTo.ToString))}

                            If opportunity Is Nothing Then
                                opportunity = HostFramework.Lookups.LookupOpportunitiesReplace(crit2)
                            Else
                                opportunity = HostFramework.Lookups.LookupOpportunitiesNarrow(crit2, opportunity)
                            End If


                        End If


                        ' Custom filter 1 for opportunities: same checked-row reconciliation
                        ' against the Filter1 selection as for companies.
                        Dim custom1 As String = Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom1FieldName")

                        If custom1 <> "" Then
                            If Me.GridEX_Custom1.RowCount <> Me.GridEX_Custom1.GetCheckedRows.Length Then
                                Dim cfd As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(custom1, HostFramework)
                                Dim custom As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(cfd)

                                Dim critsC As New List(Of Criteria)

                                Dim tempselected1 As String = Preferences.GetValue(Me.EntityName & ".Filter1." & Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom1FieldName") & ".Selected")


                                If Not GridEX_Custom1.RowCount = GridEX_Custom1.GetCheckedRows.Length Then
                                    For Each ggi1 As Janus.Windows.GridEX.GridEXRow In Me.GridEX_Custom1.GetCheckedRows
                                        ggi1.IsChecked = tempselected1.Contains(":" & DirectCast(ggi1.DataRow, Act.Framework.PickLists.PickListItem).Value.ToString & ":")
                                        If ggi1.IsChecked Then
                                            critsC.Add(New Criteria(LogicalOperator.OrOperator, 0, 0, custom, OperatorEnum.Equals, ggi1.Cells(1).Value))
                                        End If
                                    Next
                                    Dim crit() As Criteria = critsC.ToArray
                                    crit(crit.Length - 1).LogicalOperator = LogicalOperator.CloseParentheses

                                    If opportunity Is Nothing Then
                                        opportunity = HostFramework.Lookups.LookupOpportunitiesReplace(crit)
                                    Else
                                        opportunity = HostFramework.Lookups.LookupOpportunitiesNarrow(crit, opportunity)
                                    End If

                                End If

                            End If

                        End If

                        Dim custom2a As String = Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom2FieldName")

                        If custom2a <> "" Then
                            If Me.GridEX_Custom2.RowCount <> Me.GridEX_Custom2.GetCheckedRows.Length Then
                                Dim cfd As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(custom2a, HostFramework)
                                Dim custom As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(cfd)

                                Dim critsD As New List(Of Criteria)

                                Dim tempselected1 As String = Preferences.GetValue(Me.EntityName & ".Filter2." & Preferences.GetValue(Me.EntityName & ".Filter.CurrentCustom2FieldName") & ".Selected")

                                For Each ggi1 As Janus.Windows.GridEX.GridEXRow In Me.GridEX_Custom2.GetCheckedRows
                                    ggi1.IsChecked = tempselected1.Contains(":" & DirectCast(ggi1.DataRow, Act.Framework.PickLists.PickListItem).Value.ToString & ":")
                                    If ggi1.IsChecked Then
                                        'the status is filtered by its number field

                                        If custom2a.ToUpper = "STATUS" And HostTableName = ACTData.ACTTableName.OPPORTUNITY Then
                                            ' The criteria column becomes the STATUSNUM field, and
                                            ' the row's label is mapped to a number: Open 0,
                                            ' Closed - Won 1, Closed - Lost 2, Inactive 3. Any
                                            ' other label keeps 0 and so filters the same as Open.
                                            cfd = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(custom2a & "NUM", HostFramework)
                                            custom = HostFramework.Lookups.GetCriteriaColumn(cfd)

                                            Dim intNum As Object = 0
                                            Select Case ggi1.Cells(1).Value
                                                Case "Inactive"
                                                    intNum = 3
                                                Case "Closed - Lost"
                                                    intNum = 2
                                                Case "Closed - Won"
                                                    intNum = 1
                                                Case "Open"
                                                    intNum = 0
                                            End Select

                                            ' AddCriteriaToArray appends the Equal criterion on
                                            ' STATUSNUM. Its operator is then set to Or, so it
                                            ' joins the group like the plain criteria.
                                            AddCriteriaToArray(critsD, cfd, ConditionOperator.[Equal], intNum, ValueEnum.Text)

                                            critsD(critsD.Count - 1).LogicalOperator = LogicalOperator.OrOperator
                                        Else
                                            critsD.Add(New Criteria(LogicalOperator.OrOperator, 0, 0, custom, OperatorEnum.Equals, ggi1.Cells(1).Value))
                                        End If
                                    End If
                                Next
                                Dim crit() As Criteria = critsD.ToArray
                                crit(crit.Length - 1).LogicalOperator = LogicalOperator.CloseParentheses

                                If opportunity Is Nothing Then
                                    opportunity = HostFramework.Lookups.LookupOpportunitiesReplace(crit)
                                Else
                                    opportunity = HostFramework.Lookups.LookupOpportunitiesNarrow(crit, opportunity)
                                End If

                            End If

                        End If

                        Dim usercount As Integer
                        If Preferences.GetValue("Calendar.OnlyActiveUsers") = "TRUE" Then
                            usercount = Me.AryUsers.Count
                        Else
                            usercount = dsAvailableUsers.Tables("Rules").Rows.Count
                        End If
                        ' Same user-count test as the other tables; the manager filter below uses
                        ' TBL_OPPORTUNITY.MANAGERUSERNAME.
                        If GridEX_AvailUsersSelectedCount() = usercount Then
                        Else

                            'filter opportunities by manager
                            Dim cfd3 As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = HostFramework.Opportunities.GetFieldDescriptor("TBL_OPPORTUNITY.MANAGERUSERNAME", True)
                            Dim custom3 As Act.Framework.Lookups.CriteriaColumn = HostFramework.Lookups.GetCriteriaColumn(cfd3)
                            Dim critsE As New List(Of Criteria)

                            For Each ggi1 As Gallanex.Common.GridEx.GridExFunctions.myGridEXFormatCondition In Me.AryUsers

                                If ggi1.Enabled = True Then
                                    critsE.Add(New Criteria(LogicalOperator.OrOperator, 0, 0, custom3, OperatorEnum.Equals, ggi1.Key))
                                End If

                            Next

                            Dim crita() As Criteria = critsE.ToArray
                            crita(crita.Length - 1).LogicalOperator = LogicalOperator.CloseParentheses

                            If opportunity Is Nothing Then
                                opportunity = HostFramework.Lookups.LookupOpportunitiesReplace(crita)
                            Else
                                opportunity = HostFramework.Lookups.LookupOpportunitiesNarrow(crita, opportunity)
                            End If
                        End If

                        'filter row values
                        If Me.usrGridExGeneric.GridEX.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic Then

                            Dim critsR As New List(Of Criteria)

                            ' Same filter-row stage as for companies, narrowing the opportunity
                            ' lookup.
                            usrGridExGeneric.GridEX.Row = -2

                            For Each column As Janus.Windows.GridEX.GridEXCell In usrGridExGeneric.GridEX.FilterRow.Cells
                                If column.Column.Visible = True Then

                                    Dim dBNullTest As Object = usrGridExGeneric.GridEX.GetValue(column.Column)
                                    If dBNullTest Is System.DBNull.Value Then
                                        dBNullTest = String.Empty
                                    End If

                                    If (Not String.IsNullOrEmpty(dBNullTest)) Or column.Column.FilterRowComparison = ConditionOperator.IsEmpty Or column.Column.FilterRowComparison = ConditionOperator.IsNull Or column.Column.FilterRowComparison = ConditionOperator.IsNotEmpty Or column.Column.FilterRowComparison = ConditionOperator.IsNotNull Then

                                        Gallanex.Common.Views.usrViewGeneric.AddCriteriaToArray(critsR, column.Column.Tag, column.Column.FilterRowComparison, dBNullTest, ValueEnum.Text)

                                    End If
                                End If

                            Next


                            If critsR.Count > 0 Then
                                Dim crit() As Criteria = critsR.ToArray
                                crit(crit.Length - 1).LogicalOperator = LogicalOperator.CloseParentheses
                                If crit.Length > 0 Then

                                    If opportunity Is Nothing Then
                                        opportunity = HostFramework.Lookups.LookupOpportunitiesReplace(crit)
                                    Else
                                        opportunity = HostFramework.Lookups.LookupOpportunitiesNarrow(crit, opportunity)
                                    End If

                                End If
                            End If

                        End If

                        ' Cleared before the fetch and set again only when more than one
                        ' opportunity matched.
                        CurentOpportunityLookup = Nothing

                        If Not opportunity Is Nothing Then

                            Dim ts As New System.Diagnostics.Stopwatch

                            ts.Start()
                            ' Fetched with the view's sort criteria; the count chooses how the
                            ' list is handed to the host.
                            CurrentOpportunityList = opportunity.GetOpportunities(Me.EntitySortCriteria)
                            ts.Stop()

                            If CurrentOpportunityList.Count = 0 Then
                                Me.usrGridExGeneric.GridEX.DataSource = Nothing
                                result = False
                            Else
                                If CurrentOpportunityList.Count = 1 Then
                                    ' The presentation-changed handler is detached around
                                    ' SetCurrentOpportunityList, so the change it raises is not
                                    ' delivered to RefreshOpportunityLisEventHandler.
                                    RemoveHandler HostApplication.CurrentOpportunityPresentationChanged, AddressOf RefreshOpportunityLisEventHandler
                                    ' A single match is handed over together with its lookup, and
                                    ' result keeps its initial True.
                                    Gallanex.Common.Classes.Opportunities.SetCurrentOpportunityList(HostApplication, CurrentOpportunityList, opportunity)
                                    AddHandler HostApplication.CurrentOpportunityPresentationChanged, AddressOf RefreshOpportunityLisEventHandler
                                Else
                                    RemoveHandler HostApplication.CurrentOpportunityPresentationChanged, AddressOf RefreshOpportunityLisEventHandler
                                    ' Several matches are handed over with a new
                                    ' SimpleOpportunityQuery of type Today in place of the lookup,
                                    ' and the lookup itself is kept in CurentOpportunityLookup.
                                    Gallanex.Common.Classes.Opportunities.SetCurrentOpportunityList(HostApplication, CurrentOpportunityList, New Act.UI.UILookupManager.SimpleOpportunityQuery(Nothing, Nothing, Act.UI.UILookupManager.SimpleOpportunityQuery.OpportunityQueryType.Today))
                                    AddHandler HostApplication.CurrentOpportunityPresentationChanged, AddressOf RefreshOpportunityLisEventHandler
                                    result = True
                                    CurentOpportunityLookup = opportunity
                                End If

                            End If


                        Else

                            'remove handlers
                            RemoveHandler HostApplication.CurrentOpportunityPresentationChanged, AddressOf RefreshOpportunityLisEventHandler

                            ' With no filter active, a simple opportunity query with QueryType 0
                            ' is left alone and other simple types look up all opportunities. A
                            ' non-simple query looks up all opportunities only when no criteria
                            ' are pending.
                            If TypeOf HostApplication.ApplicationState.CurrentOpportunityQuery Is Act.UI.UILookupManager.SimpleOpportunityQuery Then
                                If DirectCast(HostApplication.ApplicationState.CurrentOpportunityQuery, Act.UI.UILookupManager.SimpleOpportunityQuery).QueryType = 0 Then

                                Else
                                    HostApplication.UILookupManager.LookupAllOpportunities()
                                End If
                            Else
                                If Me.CurrentLookupCriteria Is Nothing Then
                                    HostApplication.UILookupManager.LookupAllOpportunities()
                                End If
                            End If

                            AddHandler HostApplication.CurrentOpportunityPresentationChanged, AddressOf RefreshOpportunityLisEventHandler
                            result = True
                        End If

                    End If

                ' Fetches EntityList through EntityManager according to view mode, saves and hides
                ' an open edit form, then binds EntityList.
                Case ACTData.ACTTableName.CUSTOM_ENTITY

                    If Not Me.EntityManager Is Nothing Then

                        ' The badged grid shows the sub-entities of the host's current contact,
                        ' company, group or opportunity, filtered by
                        ' iFilterCriteriaPrivateCompleted. A tab with no current record, or the
                        ' Activities tab, leaves EntityList unchanged.
                        If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Badged_Grid Then
                            Select Case Me.EntityTabMode
                                Case GallanexEnumorators.EntityTabMode.Contacts
                                    If Not HostApplication.ApplicationState.CurrentContact Is Nothing Then
                                        EntityList = Me.EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentContact, Me.EntitySortCriteria, iFilterCriteriaPrivateCompleted)
                                    End If

                                Case GallanexEnumorators.EntityTabMode.Companies
                                    If Not HostApplication.ApplicationState.CurrentCompany Is Nothing Then
                                        EntityList = Me.EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentCompany, Me.EntitySortCriteria, iFilterCriteriaPrivateCompleted)
                                    End If

                                Case GallanexEnumorators.EntityTabMode.Groups
                                    If Not HostApplication.ApplicationState.CurrentGroup Is Nothing Then
                                        EntityList = Me.EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentGroup, Me.EntitySortCriteria, iFilterCriteriaPrivateCompleted)
                                    End If

                                Case GallanexEnumorators.EntityTabMode.Opportunities
                                    If Not HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                                        EntityList = Me.EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentOpportunity, Me.EntitySortCriteria, iFilterCriteriaPrivateCompleted)
                                    End If

                                Case GallanexEnumorators.EntityTabMode.Activities

                            End Select

                        ElseIf Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Summary Then
                            ' Summary mode fetches the same sub-entities but passes no filter
                            ' criteria.
                            Select Case Me.EntityTabMode
                                Case GallanexEnumorators.EntityTabMode.Contacts
                                    If Not HostApplication.ApplicationState.CurrentContact Is Nothing Then
                                        EntityList = Me.EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentContact, Me.EntitySortCriteria, Nothing)
                                    End If

                                Case GallanexEnumorators.EntityTabMode.Companies
                                    If Not HostApplication.ApplicationState.CurrentCompany Is Nothing Then
                                        EntityList = Me.EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentCompany, Me.EntitySortCriteria, Nothing)
                                    End If

                                Case GallanexEnumorators.EntityTabMode.Groups
                                    If Not HostApplication.ApplicationState.CurrentGroup Is Nothing Then
                                        EntityList = Me.EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentGroup, Me.EntitySortCriteria, Nothing)
                                    End If

                                Case GallanexEnumorators.EntityTabMode.Opportunities
                                    If Not HostApplication.ApplicationState.CurrentOpportunity Is Nothing Then
                                        EntityList = Me.EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentOpportunity, Me.EntitySortCriteria, Nothing)
                                    End If

                                Case GallanexEnumorators.EntityTabMode.Activities

                            End Select


                        Else
                            ' Other view modes list all custom entities filtered by
                            ' iFilterCriteriaACT.
                            If Me.VirtualMode Then

                                EntityList = Me.EntityManager.GetCustomEntities(Me.EntitySortCriteria, iFilterCriteriaACT)

                                ' In virtual mode, an empty result sorted by EDITUSERNAME,
                                ' CREATEUSERNAME or MANAGERUSERNAME is fetched again with no sort
                                ' criteria. An empty list sorted by manager is re-read unsorted,
                                ' while sorts on any other column keep the empty result.
                                If EntityList.Count = 0 And Not EntitySortCriteria Is Nothing Then
                                    If EntitySortCriteria.Length > 0 Then
                                        ' Only the first sort criterion is inspected, cast to a
                                        ' mutable entity field descriptor to read its column name.
                                        Dim sortField = CType(CType(EntitySortCriteria(0), Act.Shared.Collections.SortCriteria).[Property], Act.Framework.MutableEntities.MutableEntityFieldDescriptor)
                                        If sortField.ColumnName = "EDITUSERNAME" Or sortField.ColumnName = "CREATEUSERNAME" Or sortField.ColumnName = "MANAGERUSERNAME" Then
                                            EntityList = Me.EntityManager.GetCustomEntities(Nothing, iFilterCriteriaACT)
                                        End If
                                    End If
                                End If

                            Else
                                EntityList = Me.EntityManager.GetCustomEntities(Me.EntitySortCriteria, iFilterCriteriaACT)
                            End If

                        End If

                    End If

                    ' An open edit form is saved and hidden before the list is rebound, so its
                    ' pending edits are written before the binding source changes.
                    If Not Me.frmSubEntityItemEditGallanex Is Nothing Then
                        If Me.frmSubEntityItemEditGallanex.Visible = True Then
                            Me.frmSubEntityItemEditGallanex.SaveChanges(True)
                            Me.frmSubEntityItemEditGallanex.Visible = False
                        End If
                    End If

                    ' EntityList is bound even when EntityManager is Nothing or no branch above
                    ' assigned it, so the previous list stays bound in those cases.
                    EntityBindingSource.DataSource = EntityList

            End Select

            ' Reached after every branch; result is False only where a filtered lookup came back
            ' empty.
            Return result

        Catch ex As Exception

            ' After logging, the function falls out of the Try with no return value set, so the
            ' caller gets False.
            LogError.Write(ex, "RefreshEntityListArray")

        End Try

    End Function

#End Region

End Class
