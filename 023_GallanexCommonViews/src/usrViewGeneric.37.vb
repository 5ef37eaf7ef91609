' Reloads the usrViewGeneric grid and the views built on it, and positions one control over
' another. RefreshList drops calls that come within a quarter second of the last completed
' refresh, and stops early when the control has no parent, is hidden or the host is not logged on.
' Otherwise it saves pending sub-item edits and the group state, then loads data in one of three
' ways: from a start-up DataSet file, as an empty list when a selection panel has nothing
' selected, or through the virtual or DataSet path. After that it fills the total row with a SQL
' aggregate query, rebinds the chart and pivot, and recolours the lookup columns. LastRefreshTime
' is written only when a refresh completes, and the throttle at the start reads it.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports Janus.Windows.GridEX
Imports Act.Framework.Lookups
Imports Act.Framework.Contacts
Imports Act.Framework.Opportunities
Imports Act.UI.UILookupManager
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Gallanex.Common.GridEx.GridExFunctions

Partial Public Class usrViewGeneric
    Inherits UserControl

#Region "Global Variables"

#End Region

    ''' <summary>
    ''' The early exits near the top leave LastRefreshTime untouched, so the next call is not
    ''' throttled. The loading path, the totals, the binding of other views and the lookup colouring
    ''' each run in their own Try, so a failure in one still lets the later steps run.
    ''' </summary>
    Friend Sub RefreshList()
        ' Seconds since the last completed refresh. For example, a call 0.1 s after one finished
        ' returns at once, while a call 0.3 s after it goes ahead.
        Dim elapsedSeconds As Double = Now.Subtract(LastRefreshTime).TotalSeconds
        If elapsedSeconds < 0.25 Then Exit Sub
        If Me.Parent Is Nothing Then Exit Sub
        globalCounter = 0
        ' A visible control always goes on. An invisible one goes on only when its ComponentStyle
        ' is Hidden.
        If Not Me.Visible And Not ComponentStyle = ComponentStyle.Hidden Then Exit Sub
        CurrentActivityList = Nothing
        CurrentHistoryList = Nothing
        PauseFilterChangeEvent = False
        Dim sw As New Stopwatch()
        sw.Start()
        ' When logging off or logged out, only the stopwatch is stopped. No data is touched and
        ' LastRefreshTime stays as it was.
        If isLoggingOff Then
            sw.Stop()
        ElseIf Not HostFramework.IsLoggedOn Then
            sw.Stop()
        Else
            If CurrentActivityList IsNot Nothing AndAlso CurrentActivityList.Count = 0 AndAlso Me.ParentForm Is Nothing Then
                sw.Stop()
                Exit Sub
            End If
            ' The form name is compared in upper case, so the dashboard designer is skipped
            ' whatever casing its name has.
            If Me.ParentForm IsNot Nothing AndAlso Me.ParentForm.Name.ToUpper() = "DASHBOARDDESIGNERFORM" Then
                sw.Stop()
                Exit Sub
            End If

            ' The cursor saved here is put back both on the empty-list exit and at the end of a
            ' full refresh.
            Dim oldCursor As Cursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
            VirtualModeUpdate()
            RefreshOptionsUI()

            Try
                ' SubItemSave runs, with EntityBindingSource as sender, before oDSEntitySubItems
                ' is replaced further down.
                SubItemSave(EntityBindingSource, New EventArgs())
                ' When the grid has no search column, the first root column becomes
                ' CurrentGridEXColumn. The column-count check keeps an empty column list from
                ' throwing.
                If Me.usrGridExGeneric.GridEX.SearchColumn Is Nothing AndAlso Me.usrGridExGeneric.GridEX.RootTable IsNot Nothing AndAlso Me.usrGridExGeneric.GridEX.RootTable.Columns.Count <> 0 Then
                    CurrentGridEXColumn = Me.usrGridExGeneric.GridEX.RootTable.Columns(0)
                End If
                ' The group state is saved before any rebinding and restored only after the
                ' reload, so this pair must stay around the loading code.
                SaveGroupsState(Me.usrGridExGeneric.GridEX)
                Dim currentRow As Integer = Me.usrGridExGeneric.GridEX.Row
                Dim firstRow As Integer = Me.usrGridExGeneric.GridEX.FirstRow
                ' Clearing the stored SQL fragments means no part of the previous query carries
                ' into this load.
                SQLCurrentOrder = String.Empty
                SQLCurrentSelect = String.Empty
                SQLCurrentFrom = String.Empty
                SQLCurrentWhere = String.Empty

                ' A start-up DataSet file, when it exists, takes priority over every other way of
                ' loading.
                If IO.File.Exists(StartUpDataSetPath) Then
                    SetDataSet(StartUpDataSetPath)
                    RefreshDataBindings(True)
                Else
                    ' Each open selection panel with zero selected items, while logged on, forces
                    ' an empty list. The custom panels count only when their selection is active.
                    ' For example, an open users panel with no users selected gives clearList
                    ' True, unless the view is in Dashboard mode.
                    Dim clearList As Boolean = False
                    If Not uiPanelUsers.Closed Then
                        If GridEX_AvailUsersSelectedCount() = 0 And HostFramework.IsLoggedOn Then clearList = True
                    End If
                    If Not uiPanelCustom1.Closed Then
                        If GridEX_Custom1SelectedIsActive() And GridEX_Custom1SelectedCount() = 0 And HostFramework.IsLoggedOn Then clearList = True
                    End If
                    If Not uiPanelCustom2.Closed Then
                        If GridEX_Custom2SelectedIsActive() And GridEX_Custom2SelectedCount() = 0 And HostFramework.IsLoggedOn Then clearList = True
                    End If
                    If EntityViewMode = EntityViewMode.Dashboard Then clearList = False

                    ' The empty state resets the GUID list, the sub-item DataSet and EntityList,
                    ' unbinds the grid, chart and pivot, and disables menu conditions. It then
                    ' exits before the totals step and before LastRefreshTime is updated.
                    If clearList Then
                        arGuids = New ArrayList()
                        oDSEntitySubItems = New DataSet()
                        EntityList = Nothing
                        Me.usrGridExGeneric.GridEX.DataSource = Nothing
                        If Me.usrChartGeneric IsNot Nothing Then Me.usrChartGeneric.DataSource = Nothing
                        If Me.usrPivotGeneric IsNot Nothing Then Me.usrPivotGeneric.DataSource = Nothing
                        SetMenuConditions(False)
                        RefreshLookupIndicator()
                        Cursor.Current = oldCursor
                        sw.Stop()
                        Exit Sub
                    End If

                    ' The new DataSet receives this load's tables. The chart later binds to its
                    ' EntityItems table.
                    oDSEntitySubItems = New DataSet()
                    _VirtualMode = False
                    ' The virtual path is used with no tab mode, or for the contact tab when the
                    ' host table is History. In both cases the binding is refreshed only when
                    ' RefreshEntityListArray returns True.
                    If EntityTabMode = EntityTabMode.None And VirtualMode Then
                        If RefreshEntityListArray() Then
                            RefreshVirtualEntityListV7()
                            RefreshDataBindings(True)
                        End If
                    ElseIf EntityTabMode = EntityTabMode.Contact And HostTableName = ACTData.ACTTableName.History And VirtualMode Then
                        If RefreshEntityListArray() Then
                            RefreshVirtualEntityListV7()
                            RefreshDataBindings(True)
                        End If
                    Else
                        ' A failure while loading is logged here, so RestoreGroupsState below
                        ' still runs.
                        Try
                            Cursor.Current = Cursors.WaitCursor
                            ' The DataSet path loads only when the control is visible or in
                            ' Dashboard mode. Group, Company and History hosts refresh the entity
                            ' array first. Every host then updates the DataSet and rebinds.
                            If Me.Visible Or EntityViewMode = EntityViewMode.Dashboard Then
                                If HostTableName = ACTData.ACTTableName.Group Or HostTableName = ACTData.ACTTableName.Company Then RefreshEntityListArray()
                                If HostTableName = ACTData.ACTTableName.History Then
                                    RefreshEntityListArray()
                                    UpdateEntityDataSourceDataSet()
                                    RefreshDataBindings(True)
                                Else
                                    UpdateEntityDataSourceDataSet()
                                    RefreshDataBindings(True)
                                End If
                            End If
                        Catch ex As Exception
                            LogError.Write(ex, "RefreshList:Load")
                        Finally
                        End Try
                    End If
                End If

                RestoreGroupsState(Me.usrGridExGeneric.GridEX)
                If EntityViewMode = EntityViewMode.Search Then Me.usrGridExGeneric.GridEX.Row = -3
            Catch ex As Exception
                LogError.Write(ex, "RefreshList")
            End Try

            Try
                ' The totals query runs only in virtual mode when the grid shows a total row. Its
                ' result is pushed into that row through RefreshTotalRow.
                If VirtualMode AndAlso Me.usrGridExGeneric.GridEX.TotalRow = InheritableBoolean.True Then
                    dtTotalRows = Nothing
                    Dim totalsSelect As String = String.Empty
                    Dim aggregateField As String = String.Empty
                    For Each column As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                        If column.Visible And column.AggregateFunction <> AggregateFunction.None Then
                            ' Only visible columns whose DataMember starts with the upper-case
                            ' EntityName are totalled, and the field name is the text after the
                            ' first space. For example, DataMember "CONTACT REVENUE" with Sum and
                            ' key K gives "SUM([REVENUE]) AS [K]". Count uses COUNT(*), while
                            ' ValueCount counts only the non-null values of the field.
                            If column.DataMember.StartsWith(EntityName.ToUpper()) Then
                                Select Case column.AggregateFunction
                                    Case AggregateFunction.Average
                                        aggregateField = "AVG([" & column.DataMember.Substring(column.DataMember.IndexOf(" ") + 1) & "]) AS [" & column.Key & "]"
                                    Case AggregateFunction.Count
                                        aggregateField = "COUNT(*) AS [" & column.Key & "]"
                                    Case AggregateFunction.Max
                                        aggregateField = "MAX([" & column.DataMember.Substring(column.DataMember.IndexOf(" ") + 1) & "]) AS [" & column.Key & "]"
                                    Case AggregateFunction.Min
                                        aggregateField = "MIN([" & column.DataMember.Substring(column.DataMember.IndexOf(" ") + 1) & "]) AS [" & column.Key & "]"
                                    Case AggregateFunction.Sum
                                        aggregateField = "SUM([" & column.DataMember.Substring(column.DataMember.IndexOf(" ") + 1) & "]) AS [" & column.Key & "]"
                                    Case AggregateFunction.ValueCount
                                        aggregateField = "COUNT([" & column.DataMember.Substring(column.DataMember.IndexOf(" ") + 1) & "]) AS [" & column.Key & "]"
                                End Select
                                ' Fields are joined with " , ". For example, two columns give
                                ' "SUM([A]) AS [X] , COUNT(*) AS [Y]".
                                If aggregateField <> String.Empty Then totalsSelect = totalsSelect + IIf(totalsSelect = String.Empty, "", " , ") + aggregateField
                            End If
                        End If
                    Next

                    If totalsSelect <> String.Empty Then
                        dtTotalRows = New DataTable("Totals")
                        Dim joinSql As String = String.Empty
                        Dim whereSql As String = String.Empty
                        ' The tab mode picks join tables that link HISTORY to the current record,
                        ' plus a filter on that record's ID. For Contact the join is added only
                        ' when a current contact exists. Company, Group and Opportunity add their
                        ' join even without a current record, and None adds nothing.
                        Select Case EntityTabMode
                            Case EntityTabMode.Contact
                                If HostApplication.ApplicationState.CurrentContact IsNot Nothing Then
                                    Dim contactId As String = HostApplication.ApplicationState.CurrentContact.ID.ToString()
                                    ' CONVERT to CHAR(36) turns the key column into GUID text so
                                    ' it can be compared with ID.ToString(). For the Contact tab
                                    ' the column is [CONTACT].[CONTACTID].
                                    whereSql = " (CONVERT([CHAR](36),[" & EntityTabMode.ToString().ToUpper() & "].[" & EntityTabMode.ToString().ToUpper() & "ID]) = '" & contactId & "')"
                                    joinSql = " INNER Join CONTACT_HISTORY ON HISTORY.HISTORYID = CONTACT_HISTORY.HISTORYID  INNER Join CONTACT ON CONTACT_HISTORY.CONTACTID = CONTACT.CONTACTID "
                                End If
                            Case EntityTabMode.Company
                                If HostApplication.ApplicationState.CurrentCompany IsNot Nothing Then
                                    Dim companyId As String = HostApplication.ApplicationState.CurrentCompany.ID.ToString()
                                    whereSql = " (CONVERT([CHAR](36),[" & EntityTabMode.ToString().ToUpper() & "].[" & EntityTabMode.ToString().ToUpper() & "ID]) = '" & companyId & "')"
                                End If
                                joinSql = " INNER Join COMPANY_HISTORY ON HISTORY.HISTORYID = COMPANY_HISTORY.HISTORYID  INNER Join COMPANY ON COMPANY_HISTORY.COMPANYID = COMPANY.COMPANYID "
                            Case EntityTabMode.Group
                                If HostApplication.ApplicationState.CurrentGroup IsNot Nothing Then
                                    Dim groupId As String = HostApplication.ApplicationState.CurrentGroup.ID.ToString()
                                    whereSql = " (CONVERT([CHAR](36),[" & EntityTabMode.ToString().ToUpper() & "].[" & EntityTabMode.ToString().ToUpper() & "ID]) = '" & groupId & "')"
                                End If
                                joinSql = " INNER Join GROUP_HISTORY ON HISTORY.HISTORYID = GROUP_HISTORY.HISTORYID  INNER Join [GROUP] ON GROUP_HISTORY.GROUPID = [GROUP].GROUPID "
                            Case EntityTabMode.Opportunity
                                If HostApplication.ApplicationState.CurrentOpportunity IsNot Nothing Then
                                    Dim opportunityId As String = HostApplication.ApplicationState.CurrentOpportunity.ID.ToString()
                                    whereSql = " (CONVERT([CHAR](36),[" & EntityTabMode.ToString().ToUpper() & "].[" & EntityTabMode.ToString().ToUpper() & "ID]) = '" & opportunityId & "')"
                                End If
                                joinSql = " INNER Join OPPORTUNITY_HISTORY ON HISTORY.HISTORYID = OPPORTUNITY_HISTORY.HISTORYID  INNER Join OPPORTUNITY ON OPPORTUNITY_HISTORY.OPPORTUNITYID = OPPORTUNITY.OPPORTUNITYID "
                            Case EntityTabMode.None
                        End Select

                        Dim sql As String
                        ' With no record filter, the UI where text is appended. " WHERE " is put
                        ' in front of it only when it is not empty and does not already start with
                        ' WHERE. With a record filter, the result of SQLWhereStringfromUI is
                        ' appended as it comes back.
                        If whereSql = "" Then
                            sql = ("SELECT " & totalsSelect & " FROM [" & EntityName & "] " & joinSql & " ") + IIf(SQLWhereStringfromUI(whereSql).ToUpper().Trim().StartsWith("WHERE "), "", IIf(SQLWhereStringfromUI(whereSql) = String.Empty, "", " WHERE ")) + SQLWhereStringfromUI("")
                        Else
                            sql = "SELECT " & totalsSelect & " FROM [" & EntityName & "] " & joinSql & " " & SQLWhereStringfromUI(whereSql)
                        End If

                        ' For History, a SUM over DURATION leaves out rows whose Duration is -1 or
                        ' lower. AND or WHERE is chosen by whether "WHERE " appears anywhere in
                        ' the upper-cased SQL. The SUM match itself is case-sensitive.
                        If HostTableName = ACTData.ACTTableName.History Then
                            If sql.Contains("SUM([DURATION])") Then
                                If sql.ToUpper().Contains("WHERE ") Then
                                    sql &= " AND HISTORY.Duration > -1"
                                Else
                                    sql &= " WHERE HISTORY.Duration > -1"
                                End If
                            End If
                        End If

                        ' The command may run for up to 600 seconds. Fill opens the closed
                        ' connection itself for the query.
                        Dim cmd As New OleDbCommand(sql, New OleDbConnection(HostFramework.CurrentACTOLEDB2))
                        cmd.CommandTimeout = 600
                        Using adapter As New OleDbDataAdapter(cmd)
                            adapter.Fill(dtTotalRows)
                        End Using
                        Dim totalRow As GridEXRow = Me.usrGridExGeneric.GridEX.GetTotalRow()
                        RefreshTotalRow(totalRow)
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "RefreshList:Totals")
            End Try

            ' The chart binds to the EntityItems table only when it is visible and not in virtual
            ' mode. In every other case it is unbound.
            If Me.usrChartGeneric IsNot Nothing Then
                If Not Me.usrChartGeneric.Visible Then
                    Me.usrChartGeneric.DataSource = Nothing
                Else
                    If VirtualMode Then
                        Me.usrChartGeneric.DataSource = Nothing
                    Else
                        Me.usrChartGeneric.DataSource = oDSEntitySubItems.Tables("EntityItems")
                    End If
                End If
            End If

            ' The pivot follows the same rule as the chart, but binds to the grid's current
            ' DataSource as a DataTable.
            If Me.usrPivotGeneric IsNot Nothing Then
                If Not Me.usrPivotGeneric.Visible Then
                    Me.usrPivotGeneric.DataSource = Nothing
                Else
                    If VirtualMode Then
                        Me.usrPivotGeneric.DataSource = Nothing
                    Else
                        Me.usrPivotGeneric.DataSource = CType(Me.usrGridExGeneric.GridEX.DataSource, DataTable)
                    End If
                End If
            End If

            RefreshMath()
            UpdateNavigationBar()
            ' Disabling TimerRefresh stops further ticks from it until it is enabled again.
            TimerRefresh.Enabled = False
            RefreshLookupIndicator()

            ' The tooltip text marks the columns coloured by the last lookup. Both kinds lose
            ' their colour here, and columns added only for a lookup are hidden again before the
            ' colouring below is applied afresh.
            For Each lookupColumn As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                If lookupColumn.HeaderToolTip = "Active Lookup" Then
                    lookupColumn.CellStyle.BackColor = Nothing
                    lookupColumn.HeaderToolTip = ""
                End If
                If lookupColumn.HeaderToolTip = "Active Lookup Added" Then
                    lookupColumn.CellStyle.BackColor = Nothing
                    lookupColumn.HeaderToolTip = ""
                    lookupColumn.Visible = False
                End If
            Next

            Try
                ' Lookup colouring happens only in the contact list view of a hosted application.
                ' A standalone host skips it.
                If HostApplicationType = HostApplicationType.Standalone Then
                Else
                    If HostApplication.CurrentViewName = "Act.UI.IContactListView" Then
                        For Each visibleColumn As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                            If visibleColumn.Visible Then visibleColumn.CellStyle.BackColor = Nothing
                        Next

                        Try
                            ' A SimpleContactQuery carries no criteria. Any other query is cast to
                            ' ContactLookup to read them. Any preference value other than "FALSE"
                            ' turns colouring on.
                            If TypeOf HostApplication.ApplicationState.CurrentContactQuery Is SimpleContactQuery Then
                                CurrentLookupCriteria = Nothing
                            Else
                                CurrentLookupCriteria = CType(HostApplication.ApplicationState.CurrentContactQuery, ContactLookup).GetLookupCriteria()
                                If Preferences.GetValue("Search.ColorColumn.Active") <> "FALSE" Then
                                    If CurrentLookupCriteria IsNot Nothing Then
                                        For Each lookupCriteria As Criteria In CurrentLookupCriteria
                                            Dim found As Boolean = False
                                            For Each gridColumn As GridEXColumn In Me.usrGridExGeneric.GridEX.RootTable.Columns
                                                ' A column matches a criterion when its caption
                                                ' equals the criterion's display name, ignoring
                                                ' case. Only the first match is coloured, marked and
                                                ' made visible.
                                                If gridColumn.Caption.ToUpper() = lookupCriteria.Column.DisplayName.ToUpper() Then
                                                    gridColumn.CellStyle.BackColor = Colors.ColorFromString(Preferences.GetValue("Search.ColorColumn.Color").ToString())
                                                    gridColumn.HeaderToolTip = "Active Lookup"
                                                    gridColumn.Visible = True
                                                    found = True
                                                    Exit For
                                                End If
                                            Next

                                            ' When no column matched and adding is allowed, a
                                            ' Contact or Opportunity host gets a new column for
                                            ' the field. The column is tagged with the field
                                            ' descriptor, coloured, marked as added, and followed
                                            ' by a nested RefreshList. That nested call passes the
                                            ' quarter-second check only if the last completed
                                            ' refresh was long enough ago, because LastRefreshTime
                                            ' is not yet set in this call.
                                            If Preferences.GetValue("Search.ColorColumn.Add") <> "FALSE" Then
                                                If Not found Then
                                                    Select Case HostTableName
                                                        Case ACTData.ACTTableName.Contact
                                                            Dim contactField As ContactFieldDescriptor = Contacts.GetContactFieldDescriptorByANY(lookupCriteria.Column.DisplayName, HostFramework)
                                                            If contactField IsNot Nothing Then
                                                                Dim newContactColumn As GridEXColumn = GridExColumnCreate(Me.usrGridExGeneric.GridEX, contactField.ACTFieldType, "CONTACT", contactField.DisplayName, contactField.Alias, True)
                                                                newContactColumn.Tag = contactField
                                                                Me.usrGridExGeneric.GridEX.RootTable.Columns("CONTACT " & contactField.Alias).CellStyle.BackColor = Colors.ColorFromString(Preferences.GetValue("Search.ColorColumn.Color").ToString())
                                                                Me.usrGridExGeneric.GridEX.RootTable.Columns("CONTACT " & contactField.Alias).HeaderToolTip = "Active Lookup Added"
                                                                RefreshList()
                                                            End If
                                                        Case ACTData.ACTTableName.Opportunity
                                                            Dim opportunityField As OpportunityFieldDescriptor = Opportunities.GetOpportunityFieldDescriptorByANY(lookupCriteria.Column.DisplayName, HostFramework)
                                                            If opportunityField IsNot Nothing Then
                                                                Dim newOpportunityColumn As GridEXColumn = GridExColumnCreate(Me.usrGridExGeneric.GridEX, opportunityField.ACTFieldType, "OPPORTUNITY", opportunityField.DisplayName, opportunityField.Alias, True)
                                                                newOpportunityColumn.Tag = opportunityField
                                                                Me.usrGridExGeneric.GridEX.RootTable.Columns("OPPORTUNITY " & opportunityField.Alias).CellStyle.BackColor = Colors.ColorFromString(Preferences.GetValue("Search.ColorColumn.Color").ToString())
                                                                Me.usrGridExGeneric.GridEX.RootTable.Columns("OPPORTUNITY " & opportunityField.Alias).HeaderToolTip = "Active Lookup Added"
                                                                RefreshList()
                                                            End If
                                                    End Select
                                                End If
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                End If
            Catch ex As Exception
                LogError.Write(ex, "CurrentLookupCriteria")
            End Try

            Me.usrGridExGeneric.GridEX.Refresh()
            Cursor.Current = oldCursor
            sw.Stop()

            ' The elapsed time goes into the caption when the refresh took over 2 seconds or the
            ' display-errors file exists. "###.##" gives 3.456 as "3.46" and 0.5 as ".5".
            If sw.Elapsed.TotalSeconds > 2 Or IO.File.Exists(LogError.DisplayErrorsFileName) Then
                uiPanelDates.Text = "Date Range ( " & sw.Elapsed.TotalSeconds.ToString("###.##") & " seconds )"
            Else
                uiPanelDates.Text = "Date Range"
            End If

            ' Any failure while setting the row position is ignored.
            Try
                Me.usrGridExGeneric.GridEX.Row = -3
            Catch ex As Exception
            End Try

            ' On mobile devices, columns are sized to the displayed cells and header, filtering is
            ' automatic, and the A-Z panel is shown for the four list views.
            If Computer.isMobile() Then
                Me.usrGridExGeneric.GridEX.ColumnAutoSizeMode = ColumnAutoSizeMode.DisplayedCellsAndHeader
                Me.usrGridExGeneric.GridEX.ColumnAutoResize = True
                Me.usrGridExGeneric.GridEX.AutoSizeColumns()
                Me.usrGridExGeneric.GridEX.FilterMode = FilterMode.Automatic
                If HostApplication.CurrentViewName = "Act.UI.IContactListView" Or HostApplication.CurrentViewName = "Act.UI.IGroupListView" Or HostApplication.CurrentViewName = "Act.UI.ICompanyListView" Or HostApplication.CurrentViewName = "Act.UI.IOpportunityView" Then Me.usrGridExGeneric.PanelAZVisible = True
            End If

            ' Written only here, so the throttle counts from the last refresh that ran to
            ' completion.
            LastRefreshTime = Now
        End If
    End Sub

    Private Sub worker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs)
        Try
            If e.Cancelled Then
            ElseIf e.Error IsNot Nothing Then
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the top-left point that puts ctrToCenter's centre on controlToFind's centre. The
    ''' point adds controlToFind's Location to the Left and Top of every ancestor, up to and
    ''' including the form. A Nothing argument gives (300,300), and a control on no form gives
    ''' (0,0). For example, a 100x40 control at (10,20) in a panel at (5,5) on a form at (200,100),
    ''' centring a 50x20 control, gives (240,135).
    ''' </summary>
    Public Shared Function CenterOverControl(controlToFind As Control, ctrToCenter As Control) As Point
        Dim result As Point
        If controlToFind Is Nothing OrElse ctrToCenter Is Nothing Then
            result = New Point(300, 300)
        Else
            Dim parentControl As Control = controlToFind.Parent
            Dim position As Point = controlToFind.Location
            Dim hostForm As Form = controlToFind.FindForm()
            If hostForm Is Nothing Then
                result = New Point(0, 0)
            Else
                While parentControl IsNot Nothing
                    position.X = position.X + parentControl.Left
                    position.Y = position.Y + parentControl.Top
                    parentControl = parentControl.Parent
                End While
                ' CInt rounds halves to even. For example, 215 + 50.5 = 265.5 becomes 266.
                position.X = CInt(position.X + controlToFind.Width / 2)
                position.Y = CInt(position.Y + controlToFind.Height / 2)
                position.X = CInt(position.X - ctrToCenter.Width / 2)
                position.Y = CInt(position.Y - ctrToCenter.Height / 2)
                result = position
            End If
        End If
        Return result
    End Function

End Class
