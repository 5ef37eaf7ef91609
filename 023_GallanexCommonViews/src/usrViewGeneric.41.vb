' Decides when the generic list view should reload itself after a host menu refresh, and turns a
' saved date-range preference into a SQL date-filter fragment. ACTMenuRefresh detaches the host
' handlers, compares the parent form, the entity name and the host's current view, and calls
' RefreshList only when this view belongs to the screen now in front. It then reattaches the
' handlers, and the catch block reattaches them too if a step failed. ACTSortChangedHandlers keeps
' exactly one Sorted subscription on each current host list. GetSQLDateFromPrefs reads the stored
' range code for EntityName and hands it to GetSQLDate, which maps the code to a comparison
' fragment built on SQL Server date functions, or to an empty string meaning no date filter.
#Region "Imports"

Imports Act.Framework
Imports Act.Framework.Interfaces
Imports Act.Shared
Imports Act.Shared.Enumerators
Imports Act.UI.Core
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators.EmailEntityType
Imports Gallanex.Common.Utilities.GallanexEnumorators.NoteEntityType
Imports Gallanex.Common.WebService
Imports Janus.Windows.GridEX
Imports Act.Shared.Collections
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.UI

#End Region

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region "Variables"

#Region "Act VariablesMenus"

#End Region



#End Region

#Region "Act Functions / sub"

    ''' <summary>
    ''' Runs when the host asks the view to refresh, and reloads the list only if this control is
    ''' shown on the active host screen.
    ''' </summary>
    Private Sub ACTMenuRefresh()
        ' Records whether the host handlers are currently detached, so the catch block reattaches
        ' them only when they were really removed. Without it, an exception during RefreshList
        ' would leave the control cut off from host events.
        Dim handlersRemoved As Boolean = False
        Try
            ' These exits come before any handler is removed, so there is nothing to restore when
            ' the control is hidden or not yet on a form.
            If Not Me.Visible Then Exit Sub
            If Me.ParentForm Is Nothing Then Exit Sub

            ' The host handlers stay detached until the end of the refresh, so host events raised
            ' while RefreshList runs are not delivered to them.
            RemoveHostAppplicationHandlers()
            handlersRemoved = True

            If HostApplicationType = GallanexEnumorators.HostApplicationType.ACT Then
                'check if it is the dashboard view
                If Me.ParentForm IsNot Nothing Then
                    ' Both sides are uppercased, so the form name matches "DashboardView" whatever
                    ' its casing.
                    If Me.ParentForm.Name.ToUpper = "DashboardView".ToUpper Then
                        ' On the dashboard the list reloads only while the dashboard is the host's
                        ' current view.
                        If HostApplication.CurrentViewName = GetType(Act.UI.IDashboardView).FullName Then
                            RefreshList()
                        End If

                    Else

                        If (Me.Parent IsNot Nothing) Then
                            ' EntityName is matched case-insensitively against uppercased enum
                            ' names; for example "contact" matches ParentEntity.Contact.
                            Select Case EntityName.ToUpper

                                Case GallanexEnumorators.ParentEntity.Contact.ToString.ToUpper

                                    ' The contact list reloads only when the host's current view
                                    ' is the contact list. When ImpactforACT exists, the reload is
                                    ' also skipped while its custom view is on top.
                                    If HostApplication.CurrentViewName = GetType(Act.UI.IContactListView).FullName Then
                                        If ImpactforACT Is Nothing Then
                                            RefreshList()
                                        Else
                                            'refresh if page view mode custom is not on top or is not
                                            If ImpactforACT.IsCustomViewOnTop = False Then
                                                RefreshList()
                                            End If
                                        End If
                                    End If

                                ' The same rule as for contacts, applied to the company list view.
                                Case GallanexEnumorators.ParentEntity.Company.ToString.ToUpper

                                    If HostApplication.CurrentViewName = GetType(Act.UI.ICompanyListView).FullName Then
                                        If ImpactforACT Is Nothing Then
                                            RefreshList()
                                        Else
                                            'refresh if page view mode custom is not on top or is not
                                            If ImpactforACT.IsCustomViewOnTop = False Then
                                                RefreshList()
                                            End If
                                        End If

                                    End If

                                ' The same rule, applied to the group list view.
                                Case GallanexEnumorators.ParentEntity.Group.ToString.ToUpper

                                    If HostApplication.CurrentViewName = GetType(Act.UI.IGroupListView).FullName Then
                                        If ImpactforACT Is Nothing Then
                                            RefreshList()
                                        Else
                                            'refresh if page view mode custom is not on top or is not
                                            If ImpactforACT.IsCustomViewOnTop = False Then
                                                RefreshList()
                                            End If
                                        End If
                                    End If

                                ' The same rule, applied to the opportunity view.
                                Case GallanexEnumorators.ParentEntity.Opportunity.ToString.ToUpper

                                    If HostApplication.CurrentViewName = GetType(Act.UI.IOpportunityView).FullName Then
                                        If ImpactforACT Is Nothing Then
                                            RefreshList()
                                        Else
                                            'refresh if page view mode custom is not on top or is not
                                            If ImpactforACT.IsCustomViewOnTop = False Then
                                                RefreshList()
                                            End If
                                        End If
                                    End If

                                ' "ACTIVITY" is matched as a literal, not taken from the enum, and
                                ' it is checked against the host's task view.
                                Case "ACTIVITY"

                                    If HostApplication.CurrentViewName = GetType(Act.UI.ITaskView).FullName Then
                                        If ImpactforACT Is Nothing Then
                                            RefreshList()
                                        Else
                                            'refresh if page view mode custom is not on top or is not
                                            If ImpactforACT.IsCustomViewOnTop = False Then
                                                RefreshList()
                                            End If
                                        End If
                                    End If

                                ' Entities not listed above ignore the host's current view and
                                ' reload whenever the parent control is visible.
                                Case Else
                                    If Me.Parent.Visible Then
                                        RefreshList()
                                    End If
                            End Select
                        End If
                    End If
                End If
            Else
                ' For host types other than ACT, the decision rests only on whether the parent is
                ' visible.
                If Me.Parent.Visible Then
                    RefreshList()
                End If
            End If
            ' Reattaching on the normal path clears the flag, so the catch block cannot attach the
            ' same handlers a second time.
            AddHostAppplicationHandlers()
            handlersRemoved = False
            ' RefreshSortChange is detached from the sort command bar's Click only when the
            ' refresh finishes without an exception.
            RemoveHandler ACTMenuSortCommandBar.Click, RefreshSortChange

        Catch ex As Exception
            LogError.Write(ex, "ACTMenuRefresh")
            ' Restores the host handlers after a failure, so later host events still reach this
            ' control.
            If handlersRemoved Then AddHostAppplicationHandlers()
        End Try
    End Sub

    ''' <summary>
    ''' Re-subscribes to the Sorted event of each current host list. Removing the handler before
    ''' adding it means repeated calls leave a single subscription instead of stacking duplicates.
    ''' </summary>
    Private Sub ACTSortChangedHandlers()
        Try
            ' Each list is checked for Nothing because the host may have no current list of that
            ' kind. The contact list uses RefreshContactListSorted, while the other lists call
            ' their refresh methods directly.
            If Not HostApplication.ApplicationState.CurrentContactList Is Nothing Then RemoveHandler HostApplication.ApplicationState.CurrentContactList.Sorted, AddressOf RefreshContactListSorted
            If Not HostApplication.ApplicationState.CurrentCompanyList Is Nothing Then RemoveHandler HostApplication.ApplicationState.CurrentCompanyList.Sorted, AddressOf RefreshCompanyList
            If Not HostApplication.ApplicationState.CurrentGroupList Is Nothing Then RemoveHandler HostApplication.ApplicationState.CurrentGroupList.Sorted, AddressOf RefreshGroupList
            If Not HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then RemoveHandler HostApplication.ApplicationState.CurrentOpportunities.Sorted, AddressOf RefreshOpportunityList


            If Not HostApplication.ApplicationState.CurrentContactList Is Nothing Then AddHandler HostApplication.ApplicationState.CurrentContactList.Sorted, AddressOf RefreshContactListSorted
            If Not HostApplication.ApplicationState.CurrentCompanyList Is Nothing Then AddHandler HostApplication.ApplicationState.CurrentCompanyList.Sorted, AddressOf RefreshCompanyList
            If Not HostApplication.ApplicationState.CurrentGroupList Is Nothing Then AddHandler HostApplication.ApplicationState.CurrentGroupList.Sorted, AddressOf RefreshGroupList
            If Not HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then AddHandler HostApplication.ApplicationState.CurrentOpportunities.Sorted, AddressOf RefreshOpportunityList

        Catch ex As Exception
            LogError.Write(ex, "ACTSortChangedHandlers")
        End Try
    End Sub

    Private Sub ACTMenuDefineFields()
        If Not Me.Visible Then Exit Sub

    End Sub

    ''' <summary>
    ''' Reads the date-range code saved for this entity and turns it into a SQL fragment through
    ''' GetSQLDate.
    ''' </summary>
    Friend Function GetSQLDateFromPrefs() As String
        Try
            ' Defaults to "0", so a missing or unreadable preference produces an empty fragment,
            ' meaning no date filter.
            Dim currentDateRange As String = "0"
            Try
                ' The key is built from the entity name; for example, EntityName "Contact" reads
                ' "Contact.Filter.CurrentDateRange". The inner catch swallows lookup errors so the
                ' "0" default stands.
                currentDateRange = PreferencesEntity.GetValue(EntityName + ".Filter.CurrentDateRange")
            Catch ex As Exception

            End Try
            Return GetSQLDate(currentDateRange)
        Catch ex As Exception
            LogError.Write(ex, "GetSQLDates - ")
        End Try
        ' Reached only when the outer catch has logged an error.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Maps a range code to a fragment that begins with a comparison operator, to be placed after a
    ''' date column in a WHERE clause. Casting to Date drops the time part, so the day-based codes
    ''' compare whole days.
    ''' </summary>
    Friend Function GetSQLDate(prefDateRange As String) As String
        Try

            Select Case prefDateRange

                ' An empty string or "0" means no date restriction.
                Case String.Empty, "0"
                    Return String.Empty
                Case "1"
                    ' Codes 1 to 3 test equality with today, tomorrow and yesterday.
                    Return " = CAST(DateAdd(dd, 0, GetDate()) AS Date)"
                Case "2"
                    Return " = CAST(DateAdd(dd, 1, GetDate()) AS Date)"
                Case "3"
                    Return " = CAST(DateAdd(dd, -1, GetDate()) AS Date)"
                Case "4"
                    Return " < CAST(DateAdd(dd, 0, GetDate()) AS Date)"
                Case "5"
                    Return " > CAST(DateAdd(dd, 1, GetDate()) AS Date)"
                Case "6"
                    Return " >= CAST(DateAdd(dd, 0, GetDate()) AS Date)"


                Case "7"
                    ' Codes 7 to 10 run from today to 7, 30, 60 or 90 days ahead, inclusive at
                    ' both ends as BETWEEN is.
                    Return " BETWEEN CAST(DateAdd(dd, 0, GetDate()) AS Date) AND CAST(DateAdd(dd, 7, GetDate()) AS Date)"
                Case "8"
                    Return " BETWEEN CAST(DateAdd(dd, 0, GetDate()) AS Date) AND CAST(DateAdd(dd, 30, GetDate()) AS Date)"
                Case "9"
                    Return " BETWEEN CAST(DateAdd(dd, 0, GetDate()) AS Date) AND CAST(DateAdd(dd, 60, GetDate()) AS Date)"
                Case "10"
                    Return " BETWEEN CAST(DateAdd(dd, 0, GetDate()) AS Date) AND CAST(DateAdd(dd, 90, GetDate()) AS Date)"
                Case "11"
                    ' Code 11 starts tomorrow rather than today, and it reaches 180 days ahead.
                    Return " BETWEEN CAST(DateAdd(dd, 1, GetDate()) AS Date) AND CAST(DateAdd(dd, 180, GetDate()) AS Date)"
                Case "12"
                    Return " <= CAST(DateAdd(dd, 0, GetDate()) AS Date)"
                Case "13"
                    ' Codes 13 to 17 cover the last 7, 30, 60, 90 or 180 days, ending today.
                    Return " BETWEEN CAST(DateAdd(dd, -7, GetDate()) AS Date) AND CAST(DateAdd(dd, 0, GetDate()) AS Date)"
                Case "14"
                    Return " BETWEEN CAST(DateAdd(dd, -30, GetDate()) AS Date) AND CAST(DateAdd(dd, 0, GetDate()) AS Date)"
                Case "15"
                    Return " BETWEEN CAST(DateAdd(dd, -60, GetDate()) AS Date) AND CAST(DateAdd(dd, 0, GetDate()) AS Date)"
                Case "16"
                    Return " BETWEEN CAST(DateAdd(dd, -90, GetDate()) AS Date) AND CAST(DateAdd(dd, 0, GetDate()) AS Date)"
                Case "17"
                    Return " BETWEEN CAST(DateAdd(dd, -180, GetDate()) AS Date) AND CAST(DateAdd(dd, 0, GetDate()) AS Date)"

                Case "18"
                    ' Week codes count whole weeks from SQL Server's base date 0 and then add a
                    ' day offset. The previous week uses days -7 to -1, code 22 uses 0 to 6 for
                    ' the current week, and code 26 uses 7 to 13 for the next week.
                    Return " BETWEEN  DateAdd(wk, DateDiff(wk, 0, GetDate()), -7) AND DateAdd(wk, DateDiff(wk, 0, GetDate()), -1)"
                Case "19"
                    ' Counting months from base dates 0 and -1 gives the first and last day of a
                    ' month. If today falls in March, this code yields the first to the last day
                    ' of February.
                    Return " BETWEEN  DATEADD(MONTH, DateDiff(MONTH, 0, GetDate())-1, 0) AND DateAdd(MONTH, DateDiff(MONTH, -1, GetDate())-1, -1)"
                Case "20"
                    ' Covers the first day of the previous quarter through the day before the
                    ' current quarter begins.
                    Return " BETWEEN  DateAdd(qq, DateDiff(qq, 0, GetDate())-1, 0) AND DateAdd(dd, -1, DateAdd(qq, DateDiff(qq, 0, GetDate()), 0))"

                Case "21"
                    ' Covers the whole previous calendar year, from 1 January to 31 December,
                    ' built with DATEFROMPARTS.
                    Return " BETWEEN DATEFROMPARTS(Year(DateAdd(yy, -1, GetDate())), 1, 1) AND DATEFROMPARTS(Year(DateAdd(yy, -1, GetDate())), 12, 31)"


                Case "22"
                    Return " BETWEEN DateAdd(wk, DateDiff(wk, 0, GetDate()), 0) AND DateAdd(wk, DateDiff(wk, 0, GetDate()), 6)  "
                Case "23"
                    ' Covers the current month, using the same base-date arithmetic as code 19
                    ' without the -1 shift.
                    Return "  BETWEEN DATEADD(MONTH, DateDiff(MONTH, 0, GETDATE()), 0) AND DateAdd(MONTH, DateDiff(MONTH, -1, GETDATE()), -1)"

                Case "24"
                    ' Covers the current quarter, ending the day before the next quarter starts.
                    Return "BETWEEN DateAdd(qq, DateDiff(qq, 0, GetDate()), 0) And DateAdd(dd, -1, DateAdd(qq, DateDiff(qq, 0, GetDate()) + 1,  0))"


                Case "25"
                    Return " BETWEEN DATEFROMPARTS(Year(GetDate()), 1, 1) AND DATEFROMPARTS(Year(GetDate()), 12, 31)"


                Case "26"
                    Return " BETWEEN  DateAdd(wk, DateDiff(wk, 0, GetDate()), 7) AND DateAdd(wk, DateDiff(wk, 0, GetDate()), 13) "
                Case "27"
                    ' Codes 27 to 29 cover the next month, the next quarter and the next calendar
                    ' year.
                    Return " BETWEEN DateAdd(MONTH, DateDiff(MONTH, 0, GetDate()) + 1, 0) AND DateAdd(MONTH, DateDiff(MONTH, -1, GetDate()) + 1,-1)"
                Case "28"
                    Return "BETWEEN DATEADD(QUARTER, DATEDIFF(QUARTER, 0, GETDATE()) + 1, 0) And  DateAdd(Day, -1, DateAdd(QUARTER, DateDiff(QUARTER, 0, GETDATE()) + 2, 0)) "

                Case "29"
                    Return " BETWEEN DATEFROMPARTS(Year(DateAdd(yy, 1, GetDate())), 1, 1) AND DATEFROMPARTS(Year(DateAdd(yy, 1, GetDate())), 12,31)"

                Case "30"
                    ' Codes 30 to 34 match dates strictly before 30, 60, 90, 180 or 364 days ago.
                    Return " < CAST(DateAdd(dd, -30, GetDate()) AS Date)"
                Case "31"
                    Return " < CAST(DateAdd(dd, -60, GetDate()) AS Date)"
                Case "32"
                    Return " < CAST(DateAdd(dd, -90, GetDate()) AS Date)"
                Case "33"
                    Return " < CAST(DateAdd(dd, -180, GetDate()) AS Date)"
                Case "34"
                    Return " < CAST(DateAdd(dd, -364, GetDate()) AS Date)"


                Case "35"
                    ' -35 July 2014 Sprint 6, Custom Date Range

                    Try
                        ' A custom range is used only when both the start and the end preferences
                        ' are non-empty.
                        If PreferencesEntity.GetValue(EntityName + ".Filter.CurrentDateRangeStart") <> String.Empty And PreferencesEntity.GetValue(EntityName + ".Filter.CurrentDateRangeEnd") <> String.Empty Then

                            Dim CustomSelectionStart As Date = DateTime.Parse(PreferencesEntity.GetValue(EntityName + ".Filter.CurrentDateRangeStart"))
                            Dim CustomSelectionEnd As Date = DateTime.Parse(PreferencesEntity.GetValue(EntityName + ".Filter.CurrentDateRangeEnd"))

                            ' Each saved date becomes a day offset from today, so the SQL stays
                            ' relative to GetDate(). For example, a start date three days before
                            ' today gives DateAdd(dd, -3, GetDate()).
                            Return " BETWEEN CAST(DateAdd(dd, " & DateDiff(DateInterval.Day, Now.Date(), CustomSelectionStart).ToString() & ", GetDate()) AS Date) AND CAST(DateAdd(dd, " & DateDiff(DateInterval.Day, Now.Date(), CustomSelectionEnd).ToString() & ", GetDate()) AS Date)"
                        Else
                            ' Without both bounds, the range spans the host's minimum to maximum
                            ' small datetime values, which leaves the filter open at both ends.
                            Return " BETWEEN '" & HostFramework.Activities.MIN_SMALL_DATE_TIME.ToString() & "' AND '" & HostFramework.Activities.MAX_SMALL_DATE_TIME.ToString() & "'"
                        End If
                    Catch ex As Exception
                        ' A parse or lookup failure falls back to the same full span instead of
                        ' dropping the filter.
                        Return " BETWEEN '" & HostFramework.Activities.MIN_SMALL_DATE_TIME.ToString() & "' AND '" & HostFramework.Activities.MAX_SMALL_DATE_TIME.ToString() & "'"

                    End Try


            End Select

            ' Codes with no matching case produce an empty fragment, so no date filter is applied.
            Return String.Empty
        Catch ex As Exception
            LogError.Write(ex, "GetSQLDates - ")
        End Try
        Return String.Empty
    End Function


#End Region


End Class
