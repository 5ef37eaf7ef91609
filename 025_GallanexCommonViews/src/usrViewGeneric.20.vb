' Reloads a generic entity grid and keeps its chart, pivot, totals, timer and filter indicator in
' step with it. RefreshList first adds group-header totals to visible aggregated columns and saves
' pending edits and group state. It then reloads colour rules and the entity list, and gets its
' data from a startup dataset file or from a host-table-specific dataset, unless an open selection
' panel has nothing chosen, in which case it blanks the view. After binding, it restores groups,
' shares the grid's data source with the chart and pivot, schedules auto-refresh and raises
' EventAfterRefresh. RefreshFilterIndicator compares the grid's record count with a total from the
' host's current list or the EntityItems table.
#Region " Option Statements "

Option Explicit On
Option Strict Off

#End Region

#Region " Imports "

Imports System.IO
Imports Act.Framework
Imports Act.Framework.Classes.ACTData
Imports Act.Framework.CustomEntities
Imports Act.Reporting
Imports Act.Shared
Imports Act.Shared.CustomEntities
Imports Act.Shared.Framework
Imports Act.Shared.Framework.Definitions.CustomEntities
Imports Act.Shared.Framework.CustomEntities
Imports Act.Shared.Utility
Imports Act.UI
Imports Act.UI.Controls
Imports Act.Utility
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Dashboards
Imports Gallanex.Common.Data
Imports Gallanex.Common.DocEngine.Merge
Imports Gallanex.Common.DocEngine.Shared.Objects
Imports Gallanex.Common.Utilities
Imports Gallanex.Common.WebService
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI
Imports Microsoft.Win32.TaskScheduler
Imports Act.Shared.Enumerations
Imports System.Windows.Forms

#End Region

Partial Public Class usrViewGeneric
    Inherits System.Windows.Forms.UserControl

#Region " Event Declarations "

#End Region

#Region " Controls "

#End Region

#Region "  Variables "

    'dont search the database for every record view.

#End Region

    Public Sub RefreshList()

        ' With no hosting form there is nothing to refresh, so the method returns before touching
        ' the grid.
        If ParentForm Is Nothing Then Exit Sub

        ' Inside the dashboard designer no data is loaded; the name check ignores case because of
        ' ToUpper.
        If ParentForm.Name.ToUpper = "DASHBOARDDESIGNERFORM" Then Exit Sub

        RefreshOptionsUI()

        For Each dgcColumn As GridEXColumn In usrGridExGeneric.GridEX.RootTable.Columns
            If dgcColumn.Visible Then

                dgcColumn.CellToolTipText = ""

                ' Only visible columns with an aggregate get a group-header total, keyed by the
                ' column's DataMember.
                If dgcColumn.AggregateFunction <> AggregateFunction.None Then

                    Dim oExGroupTotal As New GridEXGroupHeaderTotal(dgcColumn, dgcColumn.AggregateFunction)
                    oExGroupTotal.Key = dgcColumn.DataMember
                    oExGroupTotal.ColumnAlign = dgcColumn
                    oExGroupTotal.FormatStyle.TextAlignment = TextAlignment.Center
                    oExGroupTotal.FormatStyle.BackColor = Color.Aqua
                    oExGroupTotal.TotalPrefix = ""
                    oExGroupTotal.TotalSuffix = ""
                    oExGroupTotal.TotalFormatMode = FormatMode.UseIFormattable
                    ' "n0" shows totals with digit grouping and no decimals, so 1234.6 appears as
                    ' 1,235.
                    oExGroupTotal.TotalFormatString = "n0"

                    ' RefreshList runs on every timer tick, so the key lookup stops a second total
                    ' being added for the same column.
                    If usrGridExGeneric.GridEX.RootTable.GroupHeaderTotals.IndexOf(oExGroupTotal.Key) = -1 Then
                        usrGridExGeneric.GridEX.RootTable.GroupHeaderTotals.Add(oExGroupTotal)
                    End If

                End If

            End If
        Next

        ' The starting cursor is kept so it can be put back both on the early no-records exit and
        ' at the end.
        Dim csrWaitCursor As Cursor = Cursor.Current

        Try

            ' Pending item edits are handed to SubItemSave before the grid's data source is
            ' replaced below.
            SubItemSave(EntityBindingSource, New EventArgs)

            Cursor.Current = Cursors.WaitCursor

            usrGridExGeneric.GridEX.AutomaticSort = True

            ' When the grid has no search column, the first root column becomes
            ' CurrentGridEXColumn; an empty column set leaves it unchanged.
            If usrGridExGeneric.GridEX.SearchColumn Is Nothing AndAlso usrGridExGeneric.GridEX.RootTable IsNot Nothing Then
                If usrGridExGeneric.GridEX.RootTable.Columns.Count <> 0 Then
                    CurrentGridEXColumn = usrGridExGeneric.GridEX.RootTable.Columns(0)
                End If
            End If

            ' Group expansion is captured here and reapplied by RestoreGroupsState only after
            ' RefreshDataBindings has rebound the grid.
            SaveGroupsState(usrGridExGeneric.GridEX)

            ' A colour-rule failure is only logged, so a bad rules file never stops the data from
            ' loading.
            Try
                RefreshColors(PreferencesEntity.ColorRulesFileName, True)
            Catch ex As Exception
                LogError.Write(ex, "RefreshList:RefreshColors")
            End Try

            RefreshEntityList()

            Cursor.Current = Cursors.WaitCursor

            Dim Row As Integer = usrGridExGeneric.GridEX.Row
            ' The stored SQL fragments are cleared before any data load, so nothing from the
            ' previous query carries over.
            SQLCurrentOrder = String.Empty
            SQLCurrentSelect = String.Empty
            SQLCurrentFrom = String.Empty
            SQLCurrentWhere = String.Empty

            ' A startup dataset file takes precedence; the selection panels are not consulted in
            ' that case.
            If File.Exists(StartUpDataSetPath) Then
                SetDataSet(StartUpDataSetPath)
            Else

                ' An open panel with nothing selected while logged on means an empty view. For
                ' example, if the users panel is open with 0 users chosen, NoRecords becomes True.
                Dim NoRecords As Boolean = False

                If Not uiPanelUsers.Closed Then
                    ' "And" evaluates every operand, so each selection count is computed even when
                    ' an earlier test is already False.
                    If GridEX_AvailUsersSelectedCount() = 0 And HostFramework.IsLoggedOn Then NoRecords = True
                End If

                If Not uiPanelCustom1.Closed Then
                    ' The custom panels also require their selection to be active before an empty
                    ' selection counts.
                    If GridEX_Custom1SelectedIsActive() And GridEX_Custom1SelectedCount() = 0 And HostFramework.IsLoggedOn Then NoRecords = True
                End If

                If Not uiPanelCustom2.Closed Then
                    If GridEX_Custom2SelectedIsActive() And GridEX_Custom2SelectedCount() = 0 And HostFramework.IsLoggedOn Then NoRecords = True
                End If

                ' CustomList mode ignores the panel checks and always proceeds to load data.
                If EntityViewMode = EntityViewMode.CustomList Then NoRecords = False

                If NoRecords Then

                    ' The empty path clears the GUIDs, dataset and entity list and detaches the
                    ' grid, chart and pivot.
                    arGuids = New ArrayList
                    oDSEntitySubItems = Nothing
                    EntityList = Nothing

                    usrGridExGeneric.GridEX.DataSource = Nothing
                    If usrChartGeneric IsNot Nothing Then usrChartGeneric.DataSource = Nothing
                    If usrPivotGeneric IsNot Nothing Then usrPivotGeneric.DataSource = Nothing

                    SetMenuConditions(False)

                    RefreshFilterIndicator()

                    ' This exit skips the chart, timer, slider and EventAfterRefresh steps below.
                    Cursor.Current = csrWaitCursor

                    Exit Sub

                Else
                    ' The previous dataset is released and a collection forced before a possibly
                    ' large new one is built.
                    oDSEntitySubItems = Nothing
                    GC.Collect()

                    NeedToRefreshTotalRows = True

                    ' Relationships use their own dataset. Custom entities load only in TabMode. A
                    ' table with no case here leaves oDSEntitySubItems as Nothing.
                    Select Case HostTableName

                        Case ACTTableName.ContactInfo, ACTTableName.Contact
                            oDSEntitySubItems = GetCustomTableDataSet()

                        Case ACTTableName.OpportunityInfo, ACTTableName.Opportunity
                            oDSEntitySubItems = GetCustomTableDataSet()

                        Case ACTTableName.CompanyInfo, ACTTableName.Company
                            oDSEntitySubItems = GetCustomTableDataSet()

                        Case ACTTableName.GroupInfo, ACTTableName.Group
                            oDSEntitySubItems = GetCustomTableDataSet()

                        Case ACTTableName.DocumnetInfo
                            oDSEntitySubItems = GetCustomTableDataSet()

                        Case ACTTableName.RelationShips
                            oDSEntitySubItems = GetRelationShipDataSet()

                        Case ACTTableName.AccountInfo
                            oDSEntitySubItems = GetCustomTableDataSet()

                        Case ACTTableName.ClosedOpportunityInfo
                            oDSEntitySubItems = GetCustomTableDataSet()

                        Case ACTTableName.HistoriesInfo, ACTTableName.tHistory, ACTTableName.tNote
                            oDSEntitySubItems = GetCustomTableDataSet()

                        Case ACTTableName.SourceInfo
                            oDSEntitySubItems = GetCustomTableDataSet()

                        Case ACTTableName.CustomEntity
                            ' A custom table's detail tab: its parent's items.
                            If EntityViewMode = EntityViewMode.TabMode Then oDSEntitySubItems = GetCustomTableDataSet()

                    End Select

                End If

            End If

            ' Binding runs for both the startup-file path and the table-dataset path.
            RefreshDataBindings(True)

            RestoreGroupsState(usrGridExGeneric.GridEX)

        Catch ex As Exception
            ' Failures are only logged, so the chart, timer and event code after this block still
            ' runs.
            LogError.Write(ex, "RefreshList")
        End Try

        If usrChartGeneric IsNot Nothing Then
            ' In virtual mode the grid does not hold the full data, so the chart and pivot get no
            ' source.
            If VirtualMode Then
                usrChartGeneric.DataSource = Nothing
            Else
                usrChartGeneric.DataSource = usrGridExGeneric.GridEX.DataSource
            End If
        End If

        If usrPivotGeneric IsNot Nothing Then
            If VirtualMode Then
                usrPivotGeneric.DataSource = Nothing
            Else
                usrPivotGeneric.DataSource = usrGridExGeneric.GridEX.DataSource
            End If
        End If

        RefreshMath()
        UpdateNavigationBar()

        ' The preference must be exactly "TRUE"; any other text, including lower case, disables
        ' the timer.
        If Preferences.GetValue("View.AutoRefresh") = "TRUE" Then

            TimerRefresh.Enabled = True

            Try

                ' Minutes are converted to milliseconds: 2.5 gives 150000, and 0 falls back to 30
                ' seconds.
                If CDec(Preferences.GetValue("View.AutoRefreshMinutes")) = 0 Then
                    TimerRefresh.Interval = 30000
                Else
                    TimerRefresh.Interval = CInt(1000 * 60 * CDec(Preferences.GetValue("View.AutoRefreshMinutes")))
                End If

                ' A floor of 6 seconds applies, so 0.05 minutes (3000 ms) becomes 6000.
                If TimerRefresh.Interval < 6000 Then TimerRefresh.Interval = 6000

            Catch ex As Exception
                ' A non-numeric or overflowing preference makes CDec or CInt throw, and the
                ' interval falls back to 750000 ms (12.5 minutes).
                TimerRefresh.Interval = 1000 * 60 * 12.5
            End Try

        Else
            TimerRefresh.Enabled = False
        End If

        ' '.' Update the number of items filtered
        RefreshFilterIndicator()

        ' With touch scrolling on, the slider follows VirtualMode except in the party-role and
        ' custom-list modes; otherwise RefreshSlider receives True.
        If Preferences.GetValue("Windows8.TouchScroll") = "TRUE" Then
            If EntityViewMode = EntityViewMode.AllItemsOwnedByPartyInRole Or EntityViewMode = EntityViewMode.CustomList Then
                usrGridExGeneric.RefreshSlider(True)
            Else
                usrGridExGeneric.RefreshSlider(VirtualMode)
            End If
        Else
            usrGridExGeneric.RefreshSlider(True)
        End If

        ' The first two constructor arguments are passed as empty strings.
        Dim oEventArgs As New CustomEntityItemEventArgs("", "", EntityName, EntityManager, EntityBindingSource, usrGridExGeneric.GridEX, PreferencesEntity)

        RaiseEvent EventAfterRefresh(Nothing, oEventArgs)

        Cursor.Current = csrWaitCursor

    End Sub

    ''' <summary>
    ''' FilterIndicatorUpdate receives the grid's visible record count first and the unfiltered
    ''' total second.
    ''' </summary>
    Private Sub RefreshFilterIndicator()

        ' While logged off the indicator is left as it is.
        If HostFramework.IsLoggedOn = False Then
            Exit Sub
        End If

        Try
            Select Case HostTableName
                Case ACTTableName.ContactInfo, ACTTableName.Contact
                    ' UAT 274 - 05 Sep 2013
                    If Not HostApplication.ApplicationState.CurrentContactList Is Nothing Then
                        ' Without a current list the grid count is passed as both numbers, so the
                        ' indicator shows no filtering.
                        FilterIndicatorUpdate(Me.usrGridExGeneric.GridEX.RecordCount, HostApplication.ApplicationState.CurrentContactList.Count)
                    Else
                        FilterIndicatorUpdate(Me.usrGridExGeneric.GridEX.RecordCount, Me.usrGridExGeneric.GridEX.RecordCount)
                    End If

                Case ACTTableName.CompanyInfo, ACTTableName.Company
                    If Not HostApplication.ApplicationState.CurrentCompanyList Is Nothing Then
                        FilterIndicatorUpdate(Me.usrGridExGeneric.GridEX.RecordCount, HostApplication.ApplicationState.CurrentCompanyList.Count)
                    Else
                        FilterIndicatorUpdate(Me.usrGridExGeneric.GridEX.RecordCount, Me.usrGridExGeneric.GridEX.RecordCount)
                    End If

                Case ACTTableName.GroupInfo, ACTTableName.Group
                    If Not HostApplication.ApplicationState.CurrentGroupList Is Nothing Then
                        FilterIndicatorUpdate(Me.usrGridExGeneric.GridEX.RecordCount, HostApplication.ApplicationState.CurrentGroupList.Count)
                    Else
                        FilterIndicatorUpdate(Me.usrGridExGeneric.GridEX.RecordCount, Me.usrGridExGeneric.GridEX.RecordCount)
                    End If

                Case ACTTableName.OpportunityInfo, ACTTableName.Opportunity
                    If Not HostApplication.ApplicationState.CurrentOpportunities Is Nothing Then
                        FilterIndicatorUpdate(Me.usrGridExGeneric.GridEX.RecordCount, HostApplication.ApplicationState.CurrentOpportunities.Count)
                    Else
                        FilterIndicatorUpdate(Me.usrGridExGeneric.GridEX.RecordCount, Me.usrGridExGeneric.GridEX.RecordCount)
                    End If

                Case Else
                    ' UAT 827 - 21/11/2013
                    If Me.usrGridExGeneric.GridEX.RootTable.FilterCondition Is Nothing Then
                        ' With no grid filter condition the indicator is reset with zero for both
                        ' counts.
                        FilterIndicatorUpdate(0, 0)
                    Else
                        ' If oDSEntitySubItems is Nothing or has no EntityItems table, the total is
                        ' the grid count.
                        If Me.oDSEntitySubItems IsNot Nothing AndAlso Me.oDSEntitySubItems.Tables("EntityItems") IsNot Nothing Then
                            FilterIndicatorUpdate(Me.usrGridExGeneric.GridEX.RecordCount, Me.oDSEntitySubItems.Tables("EntityItems").Rows.Count)
                        Else
                            FilterIndicatorUpdate(Me.usrGridExGeneric.GridEX.RecordCount, Me.usrGridExGeneric.GridEX.RecordCount)
                        End If
                    End If
            End Select

        Catch ex As Exception
            ' Indicator errors are logged and swallowed, so a refresh never fails on them.
            LogError.Write(ex, "RefreshFilterIndicator")
        End Try

    End Sub

End Class
