Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports Gallanex.Common.GridEx
Imports Act.Framework
Imports Gallanex.Common.Classes

Partial Public Class UsrViewOpportunityList
    Inherits System.Windows.Forms.UserControl

    'Reference to application and framework instance.

    'Preferences for the local computer.


#Region " Data "

#End Region

#Region " Controls "

#End Region

#Region " Code "

#Region " Opportunity "

    ''' <summary>
    ''' Returns the filtered, sorted opportunity list. Any exception while the dates or criteria are
    ''' built, or during the query, falls back to an unfiltered GetOpportunities(Nothing). If that
    ''' call also fails, the first exception is logged and Nothing is returned, so callers must
    ''' handle a Nothing result.
    ''' </summary>
    Friend Function GetOpportunitiesMutable(ByVal SortCriteria() As Act.Shared.Collections.SortCriteria) As Act.Framework.Opportunities.OpportunityList
        Try
            ' Both start at the current moment. A key that matches none of the branches below
            ' leaves the range at roughly that single instant.
            Dim cStartDate As DateTime = Now
            Dim cEndDate As DateTime = Now

            ' Selects the first row when nothing is selected. If the grid has no rows,
            ' SelectedItems(0) below throws, and the outer Catch returns the unfiltered list.
            If (GridEXDateRange.SelectedItems.Count = 0) Then

                If (GridEXDateRange.RowCount <> 0) Then

                    GridEXDateRange.SelectedItems.Add(0)

                End If

            End If

            ' These bounds are used for "all dates" and for open-ended ranges. 1753 is the lowest
            ' year SQL Server's datetime type accepts. Month and day are both 1, so the strings
            ' parse the same under month-first and day-first cultures.
            Dim StartDateMin As String = "1/1/1753 12:00:00 AM"
            Dim StartDateMax As String = "1/1/9999 11:59:59 PM"

            ' The key is an Object compared with = against strings, so the comparisons are
            ' late-bound. An empty key is treated the same as "All Dates".
            Dim key As Object = GridEXDateRange.SelectedItems(0).GetRow.DataRow.key

            If (key = "All Dates" OrElse key = "") Then
                cStartDate = DateTime.Parse(StartDateMin)
                cEndDate = DateTime.Parse(StartDateMax)

            ElseIf (key = "Today") Then
                cStartDate = DateTime.Today
                ' Subtracting New TimeSpan(1) removes one tick. The day therefore runs from
                ' midnight to 23:59:59.9999999 without touching the next midnight.
                cEndDate = DateTime.Today.AddDays(1) - New TimeSpan(1)

            ElseIf (key = "Tomorrow") Then
                cStartDate = DateTime.Today.AddDays(1)
                cEndDate = DateTime.Today.AddDays(1 + 1) - New TimeSpan(1)

            ElseIf (key = "Yesterday") Then
                ' Runs from yesterday's midnight to one tick before today's midnight.
                cStartDate = DateTime.Today.AddDays(0 - 1)
                cEndDate = DateTime.Today - New TimeSpan(1)

            ElseIf (key = "Past") Then
                ' Ends exactly at today's midnight. Unlike "Today and Past", which ends on the
                ' last tick of today, this range leaves out the rest of today.
                cStartDate = DateTime.Parse(StartDateMin)
                cEndDate = DateTime.Today

            ElseIf (key = "Future") Then
                ' Starts at tomorrow's midnight, so today is excluded.
                cStartDate = DateTime.Today.AddDays(1)
                cEndDate = DateTime.Parse(StartDateMax)

            ElseIf (key = "Today and Future") Then
                cStartDate = DateTime.Today
                cEndDate = DateTime.Parse(StartDateMax)

            ElseIf (key = "Today and Past") Then
                cStartDate = DateTime.Parse(StartDateMin)
                cEndDate = (DateTime.Today.AddDays(1) - New TimeSpan(1))

            ElseIf (key = "Today and Last 7 days") Then
                ' The start is one tick before midnight seven days ago. The range therefore
                ' includes the last tick of the eighth day back, then runs to the end of today.
                ' The 30-day branch follows the same pattern.
                cStartDate = (DateTime.Today.AddDays(0 - 7) - New TimeSpan(1))
                cEndDate = (DateTime.Today.AddDays(1) - New TimeSpan(1))

            ElseIf (key = "Today and Last 30 days") Then
                cStartDate = (DateTime.Today.AddDays(0 - 30) - New TimeSpan(1))
                cEndDate = (DateTime.Today.AddDays(1) - New TimeSpan(1))

            ElseIf (key = "Last Week") Then
                ' CurrentWeek is relied on to fill both dates through its arguments. The result is
                ' then moved back seven days, keeping the host's own week boundaries.
                HostApplication.UIActivityManager.CurrentWeek(cStartDate, cEndDate)
                cStartDate = cStartDate.AddDays(-7)
                cEndDate = cEndDate.AddDays(-7)

            ElseIf (key = "Last Month") Then
                ' Takes the first of the current month and steps back one month. AddMonths rolls
                ' January back to December of the previous year.
                Dim this As New DateTime(DateTime.Now.Year, DateTime.Now.Month, 1)
                Dim previous As DateTime = this.AddMonths(-1)

                cStartDate = CType(previous, DateTime)
                ' Ends one second before the first of the current month. For a current month of
                ' March, the range is 1 February 00:00:00 to the last day of February at 23:59:59.
                cEndDate = CType(New DateTime(DateTime.Now.Year, DateTime.Now.Month, 1).AddSeconds(-1), DateTime)

            ElseIf (key = "Current Week") Then
                HostApplication.UIActivityManager.CurrentWeek(cStartDate, cEndDate)

            ElseIf (key = "Current Month") Then
                ' Both dates come from the host's month calculation, filled through the arguments.
                HostApplication.UIActivityManager.CurrentMonth(cStartDate, cEndDate)

            ElseIf (key = "Current Quarter") Then
                ' DatePart returns quarters 1 to 4, so subtracting 1 gives the cases 0 to 3. Each
                ' end date is midnight of the quarter's last day, not the last tick of that day as
                ' in the other branches.
                Select Case DatePart(DateInterval.Quarter, Now) - 1
                    Case 0
                        cStartDate = New DateTime(Now.Year, 1, 1)
                        cEndDate = New DateTime(Now.Year, 3, 31)
                    Case 1
                        cStartDate = New DateTime(Now.Year, 4, 1)
                        cEndDate = New DateTime(Now.Year, 6, 30)
                    Case 2
                        cStartDate = New DateTime(Now.Year, 7, 1)
                        cEndDate = New DateTime(Now.Year, 9, 30)
                    Case 3
                        cStartDate = New DateTime(Now.Year, 10, 1)
                        cEndDate = New DateTime(Now.Year, 12, 31)
                End Select

            ElseIf (key = "Next Week") Then
                HostApplication.UIActivityManager.CurrentWeek(cStartDate, cEndDate)
                ' Shifts the host's current week forward by seven days.
                cStartDate = cStartDate.AddDays(7)
                cEndDate = cEndDate.AddDays(7)

            ElseIf (key = "Next Month") Then

                ' Runs from the first of next month to one tick before the first of the month
                ' after. AddMonths carries December into January of the next year.
                cStartDate = New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1).AddMonths(1)
                cEndDate = New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1).AddMonths(2) - New TimeSpan(1)

            ElseIf (key = "Next Quarter") Then
                ' Adds one quarter to now before the quarter is looked up, and the year is taken
                ' from that shifted date. In the fourth quarter this yields January to March of
                ' the next year.
                Dim dDateTime As DateTime = DateAdd(DateInterval.Quarter, 1, Now)

                Select Case DatePart(DateInterval.Quarter, dDateTime) - 1
                    Case 0
                        cStartDate = New DateTime(dDateTime.Year, 1, 1)
                        cEndDate = New DateTime(dDateTime.Year, 3, 31)
                    Case 1
                        cStartDate = New DateTime(dDateTime.Year, 4, 1)
                        cEndDate = New DateTime(dDateTime.Year, 6, 30)
                    Case 2
                        cStartDate = New DateTime(dDateTime.Year, 7, 1)
                        cEndDate = New DateTime(dDateTime.Year, 9, 30)
                    Case 3
                        cStartDate = New DateTime(dDateTime.Year, 10, 1)
                        cEndDate = New DateTime(dDateTime.Year, 12, 31)
                End Select

            ElseIf (key = "Custom...") Then
                Try
                    ' The custom range is stored as two preference strings, and both must be
                    ' non-empty. And, not AndAlso, reads both values even when the first is empty.
                    If (PreferencesOLP.GetValue("CurrentDateRangeStart") <> String.Empty) And (PreferencesOLP.GetValue("CurrentDateRangeEnd") <> String.Empty) Then
                        cStartDate = DateTime.Parse(PreferencesOLP.GetValue("CurrentDateRangeStart"))
                        cEndDate = DateTime.Parse(PreferencesOLP.GetValue("CurrentDateRangeEnd"))
                        ' Moves the stored end date to the last tick of that day, so the chosen
                        ' end day is included in full.
                        cEndDate = (cEndDate.AddDays(1) - New TimeSpan(1))

                    Else
                        cStartDate = DateTime.Parse(StartDateMin)
                        cEndDate = DateTime.Parse(StartDateMax)
                    End If
                Catch ex As Exception
                    ' An unparsable stored date falls back to the full range, so the list still
                    ' loads.
                    cStartDate = DateTime.Parse(StartDateMin)
                    cEndDate = DateTime.Parse(StartDateMax)

                End Try

            End If

            ' Dim oFilter(3) declares four elements, indices 0 to 3, one for each criterion built
            ' below.
            Dim oFilter(3) As IFilterCriteria
            oFilter(0) = CriteriaDateMutable(cStartDate, cEndDate)
            oFilter(1) = CriteriaStatusMutable()
            oFilter(2) = CriteriaStageMutable()
            oFilter(3) = CriteriaUsersMutable()

            Dim OpportunitiesList As Act.Framework.Opportunities.OpportunityList
            OpportunitiesList = HostFramework.Opportunities.GetOpportunities(SortCriteria, oFilter)
            Return OpportunitiesList
        Catch ex As Exception
            Try
                Return HostFramework.Opportunities.GetOpportunities(Nothing)
            Catch ex2 As Exception
                Gallanex.Common.Utilities.LogError.Write(ex, "GetOpportunities")
                Return Nothing
            End Try
        End Try
    End Function

#Region " Criterias "

    ''' <summary>
    ''' Builds a filter on the private field. With lShowPrivate True it matches "0" Or "1", meaning
    ''' either stored value. Otherwise it matches only "0".
    ''' </summary>
    Friend Function CriteriaIsPrivateMutable(ByVal lShowPrivate As Boolean) As Act.Framework.IFilterCriteria

        '----------------------
        Dim ofilterfield_Private As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
        ' Looks up the field by the name "Private" first. If no field has that name, it uses the
        ' name of StandardOpportunityField value 13.
        ofilterfield_Private = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, "Private")
        '*** Try Standard Private  field
        If ofilterfield_Private Is Nothing Then
            ofilterfield_Private = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, CType(13, Act.Framework.Opportunities.StandardOpportunityField).ToString)
        End If


        Dim oIsPrivateFilterClause As Act.Framework.FilterClause = Nothing

        '-------------------
        ' *** IS PRIVATE TASK
        If (lShowPrivate = True) Then

            Dim oIsPrivateFilterCriteria(1) As Act.Framework.IFilterCriteria

            oIsPrivateFilterCriteria(0) = New Act.Framework.ComparisonFilterCriteria(ofilterfield_Private, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, "0")
            oIsPrivateFilterCriteria(1) = New Act.Framework.ComparisonFilterCriteria(ofilterfield_Private, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, "1")

            oIsPrivateFilterClause = New Act.Framework.FilterClause(oIsPrivateFilterCriteria, Act.Framework.FilterClause.LogicalConnector.Or)

            Return oIsPrivateFilterClause

            '-------------------------
        Else   '** NOT PRIVATE TASK
            Dim oIsNotPrivateFilterCriteria As Act.Framework.ComparisonFilterCriteria
            oIsNotPrivateFilterCriteria = New Act.Framework.ComparisonFilterCriteria(ofilterfield_Private, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, "0")

            Return oIsNotPrivateFilterCriteria

        End If


    End Function

    ''' <summary>
    ''' Builds an Or clause with one user comparison for each enabled row in oDSTasksAvailUsers.
    ''' Here isEnabled is compared with the string "TRUE", whereas the status builder compares with
    ''' a Boolean.
    ''' </summary>
    Friend Function CriteriaUsersMutable() As Act.Framework.IFilterCriteria
        Dim oEnabledCriteria As Act.Framework.FilterClause
        Dim oEnabledCriterias() As Act.Framework.IFilterCriteria
        Dim i As Int32
        Dim RowSelect As System.Data.DataRow
        oEnabledCriteria = Nothing
        Dim ofilterfield_User As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
        ofilterfield_User = HostFramework.Opportunities.GetUserFieldDescriptor
        Dim CountOfSelect As Int32

        ' The first pass only counts rows, so the array can be sized exactly before the second
        ' pass fills it.
        For Each RowSelect In Me.oDSTasksAvailUsers.Tables("Rules").Rows
            If RowSelect("isEnabled") = "TRUE" Then
                CountOfSelect = CountOfSelect + 1
            End If
        Next
        If CountOfSelect <> 0 Then

            ' The array length must match the count from the first pass. Both loops therefore have
            ' to use the same isEnabled test, or slots stay empty or the index runs past the end.
            ReDim oEnabledCriterias(CountOfSelect - 1)
            i = 0

            For Each RowSelect In Me.oDSTasksAvailUsers.Tables("Rules").Rows
                If RowSelect("isEnabled") = "TRUE" Then
                    ' Each Key value must be a GUID string. Any other text makes New Guid throw,
                    ' which sends GetOpportunitiesMutable to its unfiltered fallback.
                    oEnabledCriterias(i) = New Act.Framework.ComparisonFilterCriteria(ofilterfield_User, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, New Guid(RowSelect("Key").ToString))
                    i = i + 1
                End If
            Next
            oEnabledCriteria = New Act.Framework.FilterClause(oEnabledCriterias, Act.Framework.FilterClause.LogicalConnector.Or)
        Else
            Dim oEnabledCriterias3(0) As Act.Framework.IFilterCriteria
            ' With no enabled users, the clause compares against a newly generated GUID rather
            ' than being left empty. This keeps the clause non-empty.
            oEnabledCriterias3(0) = New Act.Framework.ComparisonFilterCriteria(ofilterfield_User, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, Guid.NewGuid)
            oEnabledCriteria = New Act.Framework.FilterClause(oEnabledCriterias3, Act.Framework.FilterClause.LogicalConnector.Or)
        End If
        Return oEnabledCriteria

    End Function

    ''' <summary>
    ''' Builds an Or clause with one stage comparison per qualifying row of oDSOpportunityProcess. A
    ''' row qualifies when Value1 is 2, its Key resolves to an existing stage, and Column2 contains
    ''' no apostrophe.
    ''' </summary>
    Friend Function CriteriaStageMutable() As Act.Framework.IFilterCriteria

        ' Create the filter criteria.

        Dim oStageCriteria As Act.Framework.FilterClause = Nothing
        Dim oStageField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
        Dim RowSelect As System.Data.DataRow
        Dim i As Integer = 0
        Dim oEQ As Act.Framework.ComparisonFilterCriteria.Operation
        For Each RowSelect In Me.oDSOpportunityProcess.Tables("Rules").Rows
            ' The first pass counts qualifying rows. A row whose name contains an apostrophe is
            ' skipped and reported in a desktop-level message box.
            If Gallanex.Common.Classes.Opportunities.GetStagebyStageID(Me.HostFramework, RowSelect("Key")) Is Nothing = False Then
                If RowSelect("Value1") = 2 Then
                    If RowSelect.Item("Column2").ToString.IndexOf("'") = -1 Then
                        i = i + 1
                    Else
                        ' The second pass tests the same row again, so each call can show two
                        ' messages for the same row.
                        MessageBox.Show("Process name can not contain a quotation mark: " + RowSelect.Item("Column2") + vbCr + vbCr + "This process can not be displayed in the list until the name is changed.", "ACT SDK", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
                    End If
                End If
            End If
        Next

        Dim oEnabledCriterias() As Act.Framework.IFilterCriteria
        oStageField = Nothing
        oStageField = Me.HostFramework.Opportunities.GetStageFieldDescriptor(True)

        If i <> 0 Then
            '--------------------------------------------------
            ' Create an expression to find stages in the list.
            '--------------------------------------------------
            ReDim oEnabledCriterias(i - 1)
            i = 0
            ' The second pass checks the same three conditions in a different order, so it fills
            ' exactly i slots. It reads the column as "KEY" while the first pass reads "Key";
            ' DataRow column lookup by name ignores case.
            For Each RowSelect In Me.oDSOpportunityProcess.Tables("Rules").Rows
                If RowSelect("Value1") = 2 Then
                    If RowSelect.Item("Column2").ToString.IndexOf("'") = -1 Then
                        Dim oStage As Act.Framework.Opportunities.Stage = Gallanex.Common.Classes.Opportunities.GetStagebyStageID(Me.HostFramework, RowSelect("KEY"))
                        If oStage Is Nothing = False Then
                            ' Compares against the stage's ID from the resolved Stage object, not
                            ' against the raw Key cell.
                            oEnabledCriterias(i) = New Act.Framework.ComparisonFilterCriteria(oStageField, oEQ, oStage.ID)
                            i = i + 1
                        End If
                    Else
                        MessageBox.Show("Please rename this stage and refesh the list: " + RowSelect.Item("Column2") + vbCr + vbCr + "This stage will not be displayed in the list.", "ACT SDK", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly, False)
                    End If
                End If
            Next

            ' Create the filter criteria.

            oStageCriteria = New Act.Framework.FilterClause(oEnabledCriterias, Act.Framework.FilterClause.LogicalConnector.Or)
        Else
            ' With no qualifying stages, a single comparison against an empty value keeps the
            ' clause non-empty.
            Dim oEnabledCriterias2(0) As Act.Framework.IFilterCriteria
            oEnabledCriterias2(0) = New Act.Framework.ComparisonFilterCriteria(oStageField, oEQ, "")
            oStageCriteria = New Act.Framework.FilterClause(oEnabledCriterias2, Act.Framework.FilterClause.LogicalConnector.Or)
        End If
        Return oStageCriteria

    End Function

    ''' <summary>
    ''' Builds an Or clause over the status field from the enabled rows of oDSOpportunityStatus.
    ''' Each row's SortID minus 1 is used as the status value.
    ''' </summary>
    Friend Function CriteriaStatusMutable() As Act.Framework.IFilterCriteria

        ' Create the label required to filter the list.

        Dim oStatusCriteria As Act.Framework.FilterClause = Nothing
        Dim oStatusField As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
        Dim RowSelect As System.Data.DataRow
        Dim i As Int32 = 0
        For Each RowSelect In Me.oDSOpportunityStatus.Tables("Rules").Rows
            If RowSelect("isEnabled") = True Then
                i = i + 1
            End If
        Next
        ' When i is 0 this declares an empty array, with upper bound -1. The fallback branch below
        ' then resizes it.
        Dim oEnabledCriterias(i - 1) As Act.Framework.IFilterCriteria
        oStatusField = Nothing
        ' The status field is found by the name of StandardOpportunityField value 25, the same
        ' lookup CriteriaDateMutable uses.
        oStatusField = Gallanex.Common.Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, CType(25, Act.Framework.Opportunities.StandardOpportunityField).ToString())

        If i <> 0 Then
            '--------------------------------------------------
            ' Create an expression to find status in the list.
            '--------------------------------------------------
            i = 0
            For Each RowSelect In Me.oDSOpportunityStatus.Tables("Rules").Rows
                If RowSelect("isEnabled") = True Then
                    ' SortID is one-based while the stored status is compared zero-based. A row
                    ' with SortID 3 matches status 2.
                    oEnabledCriterias(i) = New Act.Framework.ComparisonFilterCriteria(oStatusField, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, CInt(RowSelect("SortID")) - 1)
                    i = i + 1
                End If
            Next

            'Add the filter criteria where at least one criteria of status must be true.

            oStatusCriteria = New Act.Framework.FilterClause(oEnabledCriterias, Act.Framework.FilterClause.LogicalConnector.Or)

        Else

            ' With no enabled statuses, the clause requires the field to equal 0 And 1 at once. No
            ' record can satisfy both, so the list comes back empty.
            ReDim oEnabledCriterias(1)
            oEnabledCriterias(0) = New Act.Framework.ComparisonFilterCriteria(oStatusField, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 0)
            oEnabledCriterias(1) = New Act.Framework.ComparisonFilterCriteria(oStatusField, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 1)
            oStatusCriteria = New Act.Framework.FilterClause(oEnabledCriterias, Act.Framework.FilterClause.LogicalConnector.And)

        End If


        Return oStatusCriteria

    End Function

    ''' <summary>
    ''' Pairs status groups with date fields. Statuses 0 or 3 are tested against the date range on
    ''' the field named by StandardOpportunityField value 11. Statuses 2 or 1 are tested against the
    ''' range on the field named by value 0. Each pair is joined with And, and the two pairs are
    ''' joined with Or.
    ''' </summary>
    Friend Function CriteriaDateMutable(ByVal cStartDate As DateTime, ByVal cEndDate As DateTime) As Act.Framework.IFilterCriteria

        ' Create the label required to filter the list.

        Dim dFilterDate As Act.Framework.DateFilterCriteria

        'Inserted with Support 100869
        Dim lShowForceComplete As Boolean = True    'Set from default or setting.
        ' Both flags are fixed to True here, so both groups are always built.
        Dim lShowOnHold As Boolean = True           'Set from default or setting.
        '--------------------------------------------------------------------

        Dim ofilterfield_Status As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
        ofilterfield_Status = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, CType(25, Act.Framework.Opportunities.StandardOpportunityField).ToString())
        Dim ofilterfield_Date As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
        ofilterfield_Date = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, CType(11, Act.Framework.Opportunities.StandardOpportunityField).ToString())
        Dim ofilterfield_Opp As Act.Framework.MutableEntities.MutableEntityFieldDescriptor = Nothing
        ofilterfield_Opp = Classes.Opportunities.GetOpportunityFieldDescriptorByANYMutable(Me.HostFramework, CType(0, Act.Framework.Opportunities.StandardOpportunityField).ToString())


        Dim oOpportunityFilterClause1 As Act.Framework.FilterClause = Nothing
        Dim oOpportunityFilterClause2 As Act.Framework.FilterClause = Nothing

        '-------------------
        ' *** Oppotunities
        If (lShowForceComplete = True) Then

            ' Status must be 0 Or 3 for this group.
            Dim oOpportunityFilterForce(1) As Act.Framework.IFilterCriteria

            oOpportunityFilterForce(0) = New Act.Framework.ComparisonFilterCriteria(ofilterfield_Status, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 0)
            oOpportunityFilterForce(1) = New Act.Framework.ComparisonFilterCriteria(ofilterfield_Status, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 3)

            oOpportunityFilterClause1 = New Act.Framework.FilterClause(oOpportunityFilterForce, Act.Framework.FilterClause.LogicalConnector.Or)
            '--------------------------
            dFilterDate = New DateFilterCriteria(ofilterfield_Date, cStartDate, cEndDate)
            dFilterDate.UseShortDateTime = True
            Dim dFilterClauseTotal1(1) As Act.Framework.IFilterCriteria

            dFilterClauseTotal1(0) = oOpportunityFilterClause1
            dFilterClauseTotal1(1) = dFilterDate
            ' Requires both the status condition and the date range to hold.
            oOpportunityFilterClause1 = New Act.Framework.FilterClause(dFilterClauseTotal1, Act.Framework.FilterClause.LogicalConnector.And)

            '-------------------------
        End If

        '-------------------
        ' *** MAY OPPS
        If (lShowOnHold = True) Then

            Dim oOpportunityFilterHold(1) As Act.Framework.IFilterCriteria

            ' Status must be 2 Or 1 for this group, and the same date range is tested against a
            ' different field.
            oOpportunityFilterHold(0) = New Act.Framework.ComparisonFilterCriteria(ofilterfield_Status, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 2)
            oOpportunityFilterHold(1) = New Act.Framework.ComparisonFilterCriteria(ofilterfield_Status, Act.Framework.ComparisonFilterCriteria.Operation.EqualTo, 1)


            oOpportunityFilterClause2 = New Act.Framework.FilterClause(oOpportunityFilterHold, Act.Framework.FilterClause.LogicalConnector.Or)
            '--------------------------
            dFilterDate = New DateFilterCriteria(ofilterfield_Opp, cStartDate, cEndDate)
            dFilterDate.UseShortDateTime = True

            Dim dFilterClauseTotal2(1) As Act.Framework.IFilterCriteria

            dFilterClauseTotal2(0) = oOpportunityFilterClause2
            dFilterClauseTotal2(1) = dFilterDate
            oOpportunityFilterClause2 = New Act.Framework.FilterClause(dFilterClauseTotal2, Act.Framework.FilterClause.LogicalConnector.And)

            '-------------------------
        End If

        ' When both groups exist they are joined with Or. Otherwise the remaining group is
        ' returned, or Nothing if neither was built.
        If ((oOpportunityFilterClause1 Is Nothing = False) AndAlso (oOpportunityFilterClause2 Is Nothing = False)) Then
            Dim oFilterCriteria(1) As Act.Framework.IFilterCriteria
            oFilterCriteria(0) = oOpportunityFilterClause1
            oFilterCriteria(1) = oOpportunityFilterClause2


            Dim FinalCriteria As New Act.Framework.FilterClause(oFilterCriteria, Act.Framework.FilterClause.LogicalConnector.Or)

            Return FinalCriteria
        Else

            If (oOpportunityFilterClause1 Is Nothing = False) Then
                Return oOpportunityFilterClause1
            Else
                If (oOpportunityFilterClause2 Is Nothing = False) Then
                    Return oOpportunityFilterClause2
                Else
                    Return Nothing
                End If

            End If

        End If


    End Function

#End Region

#End Region

#End Region

End Class
