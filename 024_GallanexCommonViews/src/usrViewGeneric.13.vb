' Rebuilds the data behind a generic grid view for whichever host table the control shows.
' RefreshList drives the refresh: it saves the pinned item and grid grouping, reapplies color
' rules, rebinds EntityBindingSource through RefreshEntityList, and fills oDSEntitySubItems either
' from a saved data set file or from a per-table query builder. It then hands off to
' RefreshDataBindings, which binds the first table to the grid and tries to restore the row
' position and selection. Finally it refreshes the chart, pivot, math and menus and sets the
' auto-refresh timer. The two custom query builders write their SELECT, FROM, WHERE and ORDER text
' into the shared SQLCurrent* fields, which RefreshList clears first and the error logger reads.
' In distinct mode those builders collapse rows that share an entity ID, folding the joined
' table's text into one row through MergeRows.
Imports Act.Framework.CustomEntities
Imports Act.Shared.Collections
Imports Act.UI
Imports Act.Framework
Imports Janus.Windows.GridEX
Imports Gallanex.Common.Classes
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Data
Imports System.Windows.Forms

Partial Public Class usrViewGeneric
    Inherits UserControl

#Region " Data Refresh "
    ''' <summary>
    ''' Folds dr2 into dr1, but only for columns whose name starts with TableName plus a space. An
    ''' empty cell in dr1 takes dr2's value, and a filled one gets ", " and dr2's value appended.
    ''' For example, "GROUP Name" of "A" merged with "B" becomes "A, B". It always returns Nothing,
    ''' and callers use it only for its effect on dr1.
    ''' </summary>
    Private Function MergeRows(ByVal TableName As String, ByVal dr1 As DataRow, ByVal dr2 As DataRow)
        Try
            Dim c As DataColumn
            Dim s As String
            For Each c In dr1.Table.Columns
                s = ""
                ' The trailing space matters: with TableName "GROUP", a column "GROUP Name"
                ' matches but "GROUPS Name" does not.
                If c.ColumnName.StartsWith(TableName & " ") Then
                    ' Guid and DateTime columns are never merged, so dr1 keeps the first row's IDs
                    ' and dates.
                    If c.DataType IsNot System.Type.GetType("System.Guid") _
                    And c.DataType IsNot System.Type.GetType("System.DateTime") Then
                        ' ToString turns DBNull into an empty string, so a null cell counts as
                        ' empty and is overwritten rather than prefixed with ", ".
                        If dr1(c.ColumnName).ToString = String.Empty Then
                            dr1(c.ColumnName) = dr2(c.ColumnName)
                        Else
                            dr1(c.ColumnName) = dr1(c.ColumnName) + ", " + dr2(c.ColumnName)
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' Errors are logged with the table name and not rethrown, so dr1 may be left with only
            ' some of its columns merged.
            LogError.Write(ex, "MergeRows: " & TableName)
        End Try

        Return Nothing
    End Function
    ''' <summary>
    ''' Returns entities of EntityName that are linked to at least one group. It joins GROUP to the
    ''' GROUP_&lt;entity&gt; link table and right-joins the entity table, then drops rows with no
    ''' GROUPID. Each entity appears once per linked group unless SQLSelectDistinct collapses them.
    ''' </summary>
    Private Function RefreshDataSetCustomGroups(ByVal WhereString As String) As DataSet
        Try

            ' Sort and column list come from the grid's layout for the "GROUP" side, so they must
            ' be built before the query runs.
            SQLCurrentOrder = SQLSortStringfromGridEx("GROUP")
            SQLCurrentSelect = SQLSelectStringfromGridEx("GROUP")
            ' Spaces are stripped only for table names: EntityName "Sales Lead" gives table
            ' "SalesLead" and link table "GROUP_SalesLead".
            Dim tblSelect As String = EntityName.Replace(" ", "")
            Dim tblCustom As String = "GROUP_" & EntityName.Replace(" ", "")

            ' The link table name is capped at 27 characters; "GROUP_" uses 6, so any entity name
            ' longer than 21 characters after stripping is cut.
            If tblCustom.Length > 27 Then
                tblCustom = tblCustom.Substring(0, 27)
            End If

            ' For "SalesLead" this yields ... INNER JOIN [GROUP_SalesLead] ON
            ' [GROUP_SalesLead].[GROUPID] = [GROUP].[GROUPID] RIGHT OUTER JOIN [SalesLead] ON
            ' [GROUP_SalesLead].[SalesLeadID] = [SalesLead].[SalesLeadID].
            SQLCurrentFrom = "FROM  [GROUP] INNER JOIN [" & tblCustom & "] ON [" & tblCustom & "].[GROUPID] = [GROUP].[GROUPID] " & _
            " RIGHT OUTER JOIN [" & tblSelect & "] ON [" & tblCustom & "].[" & tblSelect & "ID] = [" & tblSelect & "].[" & tblSelect & "ID] "

            SQLCurrentWhere = SQLWhereStringfromUI(WhereString)

            ' The non-empty branch appends with AND, so it relies on SQLWhereStringfromUI
            ' returning text that already starts with its WHERE keyword.
            If SQLCurrentWhere = String.Empty Then
                SQLCurrentWhere = "WHERE [GROUP].[GROUPID] is not null"
            Else
                SQLCurrentWhere += " AND [GROUP].[GROUPID] is not null"
            End If
            Try
                Dim dsCurrentDS As DataSet = SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                If SQLSelectDistinct Then
                    ' Unlike the table name, the key column keeps EntityName's spaces, for example
                    ' "Sales Lead Sales LeadID".
                    Dim ColumnKeyName As String = EntityName & " " & EntityName & "ID"
                    Dim DRGUiDS As New Dictionary(Of String, String)
                    Dim ArDRToRemove As New ArrayList
                    ' The first row seen for each ID is recorded in the dictionary. Each later row
                    ' with the same ID is merged into the first match and queued for removal.
                    For Each dr As DataRow In dsCurrentDS.Tables(0).Rows
                        Dim RowGuID As String = dr(ColumnKeyName).ToString
                        If DRGUiDS.ContainsKey(RowGuID) Then
                            Dim drFind() As DataRow = Nothing
                            ' The ID string is converted back to a Guid inside the filter, so the
                            ' key column must be Guid-typed for the match to work.
                            drFind = dsCurrentDS.Tables(0).Select("(  [" & EntityName & " " & EntityName & "ID] = CONVERT('" & RowGuID.ToString & "',System.Guid) )")
                            If drFind.Length > 0 Then
                                MergeRows("GROUP", drFind(0), dr)
                            End If
                            ' Removal is deferred to the loop below, because removing rows from
                            ' the collection being enumerated would break the For Each.
                            ArDRToRemove.Add(dr)
                        Else
                            DRGUiDS.Add(RowGuID, RowGuID)
                        End If
                    Next

                    For Each drR As DataRow In ArDRToRemove
                        dsCurrentDS.Tables(0).Rows.Remove(drR)
                    Next
                End If

                ' The first column becomes the primary key only in distinct mode, after rows
                ' repeating an entity ID have been removed.
                If SQLSelectDistinct Then
                    dsCurrentDS.Tables(0).PrimaryKey = New DataColumn() {dsCurrentDS.Tables(0).Columns(0)}
                End If
                Return dsCurrentDS
            Catch ex As Exception
                ' On a query or merge failure, the SQL parts are logged and an empty DataSet with
                ' no tables is returned. RefreshDataBindings treats that as "clear the grid".
                LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
            End Try
            Return New DataSet
        Catch ex As Exception
            LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
        End Try
        Return New DataSet
    End Function
    ''' <summary>
    ''' Same flow as RefreshDataSetCustomGroups, but for entities linked to opportunities through
    ''' OPPORTUNITY_&lt;entity&gt;. The merged text columns are those prefixed "OPPORTUNITY ".
    ''' </summary>
    Private Function RefreshDataSetCustomOpportunities(ByVal WhereString As String) As DataSet
        Try

            SQLCurrentOrder = SQLSortStringfromGridEx("OPPORTUNITY")
            SQLCurrentSelect = SQLSelectStringfromGridEx("OPPORTUNITY")
            Dim tblSelect As String = EntityName.Replace(" ", "")
            Dim tblCustom As String = "OPPORTUNITY_" & EntityName.Replace(" ", "")

            ' "OPPORTUNITY_" uses 12 characters, so entity names longer than 15 characters after
            ' stripping spaces are cut to fit 27.
            If tblCustom.Length > 27 Then
                tblCustom = tblCustom.Substring(0, 27)
            End If

            ' Unlike the group query, identifiers here are not wrapped in square brackets.
            SQLCurrentFrom = "FROM  OPPORTUNITY INNER JOIN " & tblCustom & " ON " & tblCustom & ".OPPORTUNITYID = OPPORTUNITY.OPPORTUNITYID " & _
            " RIGHT OUTER JOIN " & tblSelect & " ON " & tblCustom & "." & tblSelect & "ID = " & tblSelect & "." & tblSelect & "ID "

            SQLCurrentWhere = SQLWhereStringfromUI(WhereString)

            If SQLCurrentWhere = String.Empty Then
                SQLCurrentWhere = "WHERE OPPORTUNITY.OPPORTUNITYID is not null"
            Else
                SQLCurrentWhere += " AND OPPORTUNITY.OPPORTUNITYID is not null"
            End If
            Try
                Dim dsCurrentDS As DataSet = SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                If SQLSelectDistinct Then
                    Dim ColumnKeyName As String = EntityName & " " & EntityName & "ID"
                    Dim DRGUiDS As New Dictionary(Of String, String)
                    Dim ArDRToRemove As New ArrayList
                    For Each dr As DataRow In dsCurrentDS.Tables(0).Rows
                        Dim RowGuID As String = dr(ColumnKeyName).ToString
                        If DRGUiDS.ContainsKey(RowGuID) Then
                            Dim drFind() As DataRow = Nothing
                            drFind = dsCurrentDS.Tables(0).Select("(  [" & EntityName & " " & EntityName & "ID] = CONVERT('" & RowGuID.ToString & "',System.Guid) )")
                            If drFind.Length > 0 Then
                                MergeRows("OPPORTUNITY", drFind(0), dr)
                            End If
                            ArDRToRemove.Add(dr)
                        Else
                            DRGUiDS.Add(RowGuID, RowGuID)
                        End If
                    Next

                    For Each drR As DataRow In ArDRToRemove
                        dsCurrentDS.Tables(0).Rows.Remove(drR)
                    Next
                End If

                If SQLSelectDistinct Then
                    dsCurrentDS.Tables(0).PrimaryKey = New DataColumn() {dsCurrentDS.Tables(0).Columns(0)}
                End If
                Return dsCurrentDS
            Catch ex As Exception
                LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
            End Try
            Return New DataSet
        Catch ex As Exception
            LogErrorRefreshData(ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
        End Try
        Return New DataSet
    End Function

    ''' <summary>
    ''' Order matters here. Grouping is saved before rebinding and restored after it, and the SQL
    ''' fields are cleared before a query builder refills them. Chart, pivot, math, menus and the
    ''' timer are refreshed even if the data step fails, because they sit outside the main Try.
    ''' </summary>
    Private Sub RefreshList()                               ' Refresh the grid
        Dim BeforeCursor As Windows.Forms.Cursor = Cursor.Current
        Try
            SubItemSave(EntityBindingSource, New EventArgs) 'go here to save the pinned item before the EntityBindingsource get a new datasource

            Cursor.Current = Cursors.WaitCursor
            usrGridExGeneric.GridEX.AutomaticSort = True
            ' When the grid has no search column, the first root column becomes
            ' CurrentGridEXColumn.
            If usrGridExGeneric.GridEX.SearchColumn Is Nothing Then
                If usrGridExGeneric.GridEX.RootTable IsNot Nothing Then
                    If usrGridExGeneric.GridEX.RootTable.Columns.Count <> 0 Then
                        CurrentGridEXColumn = usrGridExGeneric.GridEX.RootTable.Columns(0)
                    End If
                End If
            End If

            ' Group state is saved only when grouping exists; RestoreGroupsState reapplies it once
            ' the new data is bound.
            If usrGridExGeneric.GridEX.RootTable.Groups.Count <> 0 Then
                SaveGroupsState(usrGridExGeneric.GridEX)
            End If

            Try
                ' A color-rule failure is logged on its own, so the data refresh still goes ahead.
                RefreshColors(PreferencesEntity.ColorRulesFileName, True)
            Catch ex As Exception
                LogError.Write(ex, "RefreshList:RefreshColors")
            End Try

            RefreshEntityList()
            Cursor.Current = Cursors.WaitCursor

            Dim CurrentRowIndex As Integer = usrGridExGeneric.GridEX.Row
            ' Clearing these means a branch that builds no SQL, such as loading from file, leaves
            ' no query text from the previous refresh behind.
            SQLCurrentOrder = String.Empty
            SQLCurrentSelect = String.Empty
            SQLCurrentFrom = String.Empty
            SQLCurrentWhere = String.Empty

            ' A data set file at StartDataSetPath takes priority over any database query.
            If System.IO.File.Exists(StartDataSetPath) Then
                SetDataSet(StartDataSetPath)
            Else
                ' Contact_Activity and Contact_Order have empty cases, so oDSEntitySubItems keeps
                ' whatever it held before.
                Select Case HostTableName
                    Case ACTTableName.Contact_Activity
                    Case ACTTableName.Contact_Order
                    Case ACTTableName.Company
                        oDSEntitySubItems = RefreshDataSetCompany()
                    Case ACTTableName.Contact
                        oDSEntitySubItems = RefreshDataSetContact()
                    Case ACTTableName.GROUP
                        oDSEntitySubItems = RefreshDataSetGroup()
                    Case ACTTableName.OPPORTUNITY, ACTTableName.Contact_Alarm, ACTTableName.Custom1, ACTTableName.Contact_Rules
                        If EntityViewMode <> GallanexEnumorators.EntityViewMode.Normal Then
                            ' Outside Normal view mode, an empty user or entity selection clears
                            ' the data and grid and exits early. That exit skips rebinding, chart,
                            ' pivot, math and the timer setup.
                            If GridEX_AvailUsersSelectedCount() = 0 And HostFramework.IsLoggedOn = True Then
                                'this to avoid the refresh of every user when no user is selected in the Available Users Filter Editor
                                arGuids = New ArrayList
                                oDSEntitySubItems = Nothing
                                EntityList = Nothing
                                Me.usrGridExGeneric.GridEX.DataSource = Nothing
                                SetMenuConditions()
                                Cursor.Current = BeforeCursor
                                Exit Sub
                            ElseIf GridEX_Custom1SelectedIsActive() And GridEX_Custom1SelectedCount() = 0 And HostFramework.IsLoggedOn = True Then
                                'this to avoid the refresh of every entity when no entity is selected in either GroupXP, OppXP, CompXP or ContXP tab
                                arGuids = New ArrayList
                                oDSEntitySubItems = Nothing
                                EntityList = Nothing
                                Me.usrGridExGeneric.GridEX.DataSource = Nothing
                                SetMenuConditions()
                                Cursor.Current = BeforeCursor
                                Exit Sub
                            End If
                        End If
                        ' Contact_Rules loads relationships. The other tables drop the previous
                        ' data set and force a collection before RefreshDataSetCustom builds the
                        ' new one.
                        If HostTableName = ACTTableName.Contact_Rules Then
                            oDSEntitySubItems = RefreshDataSetRelationShips()
                        Else
                            oDSEntitySubItems = Nothing
                            GC.Collect()
                            oDSEntitySubItems = RefreshDataSetCustom()
                        End If
                End Select
            End If

            RefreshDataBindings(True)
            RestoreGroupsState(usrGridExGeneric.GridEX)
        Catch ex As Exception
            LogError.Write(ex, "RefreshList")
        End Try

        RefreshChart()
        RefreshPivotGrid()
        RefreshMath()
        SetMenuConditions()

        ' The interval is minutes times 60000 ms. For example, 2 gives 120000, 0.05 gives 3000,
        ' which is raised to 6000. A value CDec cannot parse falls into the catch and gives 750000
        ' ms.
        If Preferences.GetValue("CurrentView.AutoRefresh") = "TRUE" Then
            TimerRefresh.Enabled = True
            Try
                If CDec(Preferences.GetValue("CurrentView.AutoRefreshMinutes")) = 0 Then    ' if 0 then set to 30 seconds
                    TimerRefresh.Interval = 30000
                Else
                    TimerRefresh.Interval = Convert.ToInt32(60000 * CDec(Preferences.GetValue("CurrentView.AutoRefreshMinutes")))
                End If
                If TimerRefresh.Interval < 6000 Then                                    ' if < 6 seconds then just set at 6 seconds
                    TimerRefresh.Interval = 6000
                End If
            Catch ex As Exception
                TimerRefresh.Interval = 750000
            End Try
        Else
            TimerRefresh.Enabled = False
        End If

        Cursor.Current = BeforeCursor
    End Sub                                 ' Refresh the grid

    ''' <summary>
    ''' Points EntityBindingSource at the list matching HostTableName. Company, Contact and Group
    ''' use the host's current lists, and Custom1 loads custom entities. VB cases do not fall
    ''' through, so OPPORTUNITY, Contact_Alarm and Contact_Rules bind nothing here.
    ''' </summary>
    Private Sub RefreshEntityList()
        Try
            Select Case HostTableName
                Case ACTTableName.Contact_Activity
                Case ACTTableName.Contact_Order
                Case ACTTableName.Company
                    If Not HostApplication Is Nothing Then
                        EntityBindingSource.DataSource = HostApplication.ApplicationState.CurrentCompanyList
                    End If
                Case ACTTableName.Contact
                    If Not HostApplication Is Nothing Then
                        EntityBindingSource.DataSource = HostApplication.ApplicationState.CurrentContactList
                    End If
                Case ACTTableName.GROUP
                    If Not HostApplication Is Nothing Then
                        EntityBindingSource.DataSource = HostApplication.ApplicationState.CurrentGroupList
                    End If
                Case ACTTableName.OPPORTUNITY
                Case ACTTableName.Contact_Alarm
                Case ACTTableName.Contact_Rules
                Case ACTTableName.Custom1
                    If Not EntityManager Is Nothing Then
                        ' In Normal view mode, only sub-entities of the current record for the
                        ' active tab are loaded. In other modes, all custom entities are loaded
                        ' using SortCriteriaACT and FilterCriteriaACT.
                        If Me.EntityViewMode = GallanexEnumorators.EntityViewMode.Normal Then
                            Select Case Me.EntityTabMode
                                Case GallanexEnumorators.EntityTabMode.Contacts
                                    ' An empty result triggers exactly one repeat of the same
                                    ' call; the same pattern is used for each tab.
                                    EntityList = EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentContact, Nothing)
                                    If EntityList.Count = 0 Then
                                        EntityList = EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentContact, Nothing)
                                    End If
                                Case GallanexEnumorators.EntityTabMode.Company
                                    EntityList = EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentCompany, Nothing)
                                    If EntityList.Count = 0 Then
                                        EntityList = EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentCompany, Nothing)
                                    End If
                                Case GallanexEnumorators.EntityTabMode.Group
                                    EntityList = EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentGroup, Nothing)
                                    If EntityList.Count = 0 Then
                                        EntityList = EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentGroup, Nothing)
                                    End If
                                Case GallanexEnumorators.EntityTabMode.Opportunity
                                    EntityList = EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentOpportunity, Nothing)
                                    If EntityList.Count = 0 Then
                                        EntityList = EntityManager.GetCustomSubEntities(HostApplication.ApplicationState.CurrentOpportunity, Nothing)
                                    End If
                            End Select
                        Else
                            ' If the query fails, the outer handler logs it and the binding below is skipped.
                            EntityList = EntityManager.GetCustomEntities(SortCriteriaACT, FilterCriteriaACT)
                        End If
                    End If
                    ' The BindingSource is created on demand. It is bound even when EntityManager
                    ' is Nothing, in which case EntityList keeps its previous value.
                    If EntityBindingSource Is Nothing Then
                        EntityBindingSource = New BindingSource
                    End If
                    EntityBindingSource.DataSource = EntityList
            End Select
        Catch ex As Exception
            LogError.Write(ex, "RefreshEntityList")
        End Try
    End Sub

    ''' <summary>
    ''' Captures the current row, first visible row and selected positions, then binds the first
    ''' table of oDSEntitySubItems. It rebuilds the column layout if needed and puts the position
    ''' and selection back.
    ''' </summary>
    Private Sub RefreshDataBindings(ByVal CheckVisibleColumns As Boolean)
        '***************************************************************************************
        '   Refreshes the grid columns and values, called by procedure RefreshList()
        '***************************************************************************************
        Try

            Dim intCurrentRow As Integer = usrGridExGeneric.GridEX.Row
            Dim intCurrentFirstRow As Integer = usrGridExGeneric.GridEX.FirstRow
            Dim arSelrows As New ArrayList

            Try
                ' Failures while reading the selection are ignored, leaving whatever positions
                ' were collected.
                For Each Itm As GridEXSelectedItem In usrGridExGeneric.GridEX.SelectedItems
                    arSelrows.Add(Itm.Position)
                Next
            Catch Ex As Exception
                Dim ss As String = "DummY"
            End Try


            ' Only Tables(0) is bound. An empty DataSet, as returned by the query builders on
            ' error, leaves the grid with no data source.
            If oDSEntitySubItems.Tables.Count <> 0 Then
                Me.usrGridExGeneric.GridEX.DataSource = oDSEntitySubItems.Tables(0)
                Try
                    usrGridExGeneric.GridEX.EnsureVisible(intCurrentFirstRow)
                Catch ex As Exception
                    LogError.Write(ex, "RefreshDataBindings:EnsureVisible")
                End Try
            Else
                Me.usrGridExGeneric.GridEX.DataSource = Nothing
            End If

            Try
                ' With no columns, the saved layout is loaded. If none of the columns is visible,
                ' defaults are added. Field descriptors are then applied, and any error in this
                ' block is ignored.
                If usrGridExGeneric.GridEX.RootTable.Columns.Count = 0 Then
                    LayoutLoadGridEx()
                End If
                Dim VisibleColumns As Boolean = False
                For Each f As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
                    If f.Visible = True Then
                        VisibleColumns = True
                        Exit For
                    End If
                Next
                If VisibleColumns = False Then
                    If usrGridExGeneric.GridEX.RootTable.Columns.Count <> 0 Then
                        LayoutAddColumnsDefault()
                    End If
                End If
                LayoutAddColumnsFieldDescriptors()
            Catch ex As Exception
            End Try
            ' The old row is restored only if it is still in range. For example, row 12 with a new
            ' RowCount of 10 scrolls to the top instead.
            If usrGridExGeneric.GridEX.RowCount > intCurrentRow And intCurrentRow > -1 And usrGridExGeneric.GridEX.RowCount > 0 Then
                usrGridExGeneric.GridEX.FirstRow = intCurrentFirstRow
                usrGridExGeneric.GridEX.Row = intCurrentRow
            Else
                usrGridExGeneric.GridEX.EnsureVisible(0)
            End If

            Try
                ' Selections are re-added only when more than one row was selected. Positions are
                ' reused as numbers, so after the data changes they may point at different
                ' records.
                If arSelrows.Count > 1 Then
                    For Each i As Integer In arSelrows
                        usrGridExGeneric.GridEX.SelectedItems.Add(i)
                    Next
                End If
            Catch Ex As Exception
                Dim Ss As String = "DummY"
            End Try

        Catch ex As Exception
            LogError.Write(ex, "RefreshSubEntityDataBindings")
        End Try
    End Sub

#End Region


End Class
