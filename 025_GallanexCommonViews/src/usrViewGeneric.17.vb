' Builds the DataSets behind this view's grid by composing SQL SELECT, FROM, WHERE and ORDER
' fragments from the grid and UI state. The fragments are stored in the shared SQLCurrent* fields
' and run through Gallanex.Common.Data.SQL.getSQLDataSet, using either HostFramework or
' StartUpConnectString. GetCustomDataSetParent joins the entity table to a parent table and to a
' contact, company, group or opportunity link table, depending on its flags. When
' SQLSelectDistinct is on, it collapses rows that share an entity ID and keys the table on its
' first column. GetCustomDataSet queries the entity table alone and can ask for confirmation
' before broad date ranges. Both methods log failures with the current SQL fragments and return an
' empty DataSet instead of throwing.
Imports System.Windows.Forms.ListViewItem
Imports Janus.Windows.GridEX
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.TimeLine
Imports Gallanex.Common.Utilities.RunSQL_BackgroundThread
Imports Gallanex.Common
Imports Gallanex.Common.Data
Imports Gallanex.Common.Utilities
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Data.PivotGrid
Imports Act.Framework
Imports Gallanex.Common.Dashboards
Imports Gallanex.Common.Classes.ACTData
Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Tasks
Imports Gallanex.Common.DocEngine
Imports Gallanex.Common.Toolkit
Imports System.Enum
Imports DevExpress.XtraEditors.Controls
Imports System.Data.DataRow
Imports DevExpress.Charts.Native
Imports DevExpress.Charts
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGauges
Imports Gallanex.Common.Dashboards.DashboardUtilities
Imports Gallanex.Common.Utilities.GallanexEnumorators
Imports Janus.Windows.UI.CommandBars.UICommandManager
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI
Imports DevExpress.XtraCharts.Design
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraDataLayout
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraLayout
Imports Act.Shared
Imports Gallanex.Common.UI

Partial Public Class usrViewGeneric
    Inherits UserControl

#Region "UI Properties"

#End Region

    ''' <summary>
    ''' The four flags are checked in the order contact, company, group, opportunity, and each one
    ''' that is set runs its own query. Every successful query replaces localDataSet, so when
    ''' several flags are set, the last one to succeed supplies the result.
    ''' </summary>
    Private Function GetCustomDataSetParent(ByVal WhereStringForOneRecord As String, ByVal ParentTableName As String, ByVal lGetContact As Boolean, ByVal lGetCompany As Boolean, ByVal lGetGroup As Boolean, ByVal lGetOpportunities As Boolean) As DataSet
        Try
            ' The SQLCurrent* fields are shared with the rest of the control, so the fragments
            ' written here stay visible after the call and are what the error logging reports.
            SQLCurrentOrder = Me.SQLSortStringfromGridExforParent(ParentTableName)
            SQLCurrentSelect = Me.GetSelectStringfromGridEx(HostTableName, ParentTableName)
            ' These default FROM and WHERE fragments are overwritten by whichever flag branch
            ' runs. When no flag is set they are never executed and remain only for logging.
            SQLCurrentFrom = "FROM  [" & EntityName & "], [" & ParentTableName & "], COMPANY_" & EntityName & " "
            SQLCurrentWhere = " [" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID] AND [" & EntityName & "].[" & EntityName & "ID] = [COMPANY_" & EntityName & "].[" & EntityName & "ID]"

            Try
                Dim localDataSet As DataSet
                localDataSet = New DataSet
                ' This placeholder table keeps Tables(0) valid when no flag is set, so the
                ' distinct step below sees an empty table rather than failing on a missing one.
                localDataSet.Tables.Add("EntityItems")

                If lGetContact = True Then
                    ' When the parent is the entity itself, the parent join is dropped and only
                    ' the link table is joined. The name comparison ignores case.
                    If ParentTableName.ToUpper = EntityName.ToUpper Then
                        SQLCurrentFrom = "FROM  [" & EntityName & "]  INNER JOIN [CONTACT_" & EntityName & "] ON [" & EntityName & "].[" & EntityName & "ID] = [CONTACT_" & EntityName & "].[" & EntityName & "ID]"
                    Else
                        SQLCurrentFrom = "FROM  [" & EntityName & "]  INNER JOIN " & ParentTableName & " ON [" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID]  INNER JOIN [CONTACT_" & EntityName & "] ON [" & EntityName & "].[" & EntityName & "ID] = [CONTACT_" & EntityName & "].[" & EntityName & "ID]"
                    End If
                    ' Rows with an empty ParentEntityID are excluded. A non-empty
                    ' WhereStringForOneRecord is ANDed on to narrow the query, for example to a
                    ' single record.
                    SQLCurrentWhere = " ([" & EntityName & "].[ParentEntityID] <> '')"
                    If WhereStringForOneRecord <> String.Empty Then
                        SQLCurrentWhere = SQLCurrentWhere & " AND " & WhereStringForOneRecord
                    End If
                    Try
                        If StartUpConnectString = String.Empty Then
                            localDataSet = Gallanex.Common.Data.SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                        Else
                            localDataSet = Gallanex.Common.Data.SQL.getSQLDataSet(StartUpConnectString, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                        End If
                    Catch Ex As Exception
                        ' A failed query is logged and processing carries on, so localDataSet
                        ' keeps whatever the previous branch or the placeholder left in it.
                        LogError.Write(Ex, "CONTACT:RefreshDataSetCustomParent")
                    End Try
                End If

                If lGetCompany = True Then
                    If ParentTableName.ToUpper = EntityName.ToUpper Then
                        SQLCurrentFrom = "FROM  [" & EntityName & "]  INNER JOIN [COMPANY_" & EntityName & "] ON [" & EntityName & "].[" & EntityName & "ID] = [COMPANY_" & EntityName & "].[" & EntityName & "ID]"
                    Else
                        SQLCurrentFrom = "FROM  [" & EntityName & "]  INNER JOIN " & ParentTableName & " ON [" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID]  INNER JOIN [COMPANY_" & EntityName & "] ON [" & EntityName & "].[" & EntityName & "ID] = [COMPANY_" & EntityName & "].[" & EntityName & "ID]"
                    End If
                    SQLCurrentWhere = " ([" & EntityName & "].[ParentEntityID] <> '')"
                    If WhereStringForOneRecord <> String.Empty Then
                        SQLCurrentWhere = SQLCurrentWhere & " AND " & WhereStringForOneRecord
                    End If
                    Try
                        If StartUpConnectString = String.Empty Then
                            localDataSet = Gallanex.Common.Data.SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                        Else
                            localDataSet = Gallanex.Common.Data.SQL.getSQLDataSet(StartUpConnectString, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                        End If
                    Catch Ex As Exception
                        LogError.Write(Ex, "COMPANY:RefreshDataSetCustomParent")
                    End Try
                End If

                If lGetGroup = True Then
                    If ParentTableName.ToUpper = EntityName.ToUpper Then
                        SQLCurrentFrom = "FROM  [" & EntityName & "]  INNER JOIN [GROUP_" & EntityName & "] ON [" & EntityName & "].[" & EntityName & "ID] = [GROUP_" & EntityName & "].[" & EntityName & "ID]"
                    Else
                        SQLCurrentFrom = "FROM  [" & EntityName & "]  INNER JOIN " & ParentTableName & " ON [" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID]  INNER JOIN [GROUP_" & EntityName & "] ON [" & EntityName & "].[" & EntityName & "ID] = [GROUP_" & EntityName & "].[" & EntityName & "ID]"
                    End If
                    SQLCurrentWhere = " ([" & EntityName & "].[ParentEntityID] <> '')"
                    If WhereStringForOneRecord <> String.Empty Then
                        SQLCurrentWhere = SQLCurrentWhere & " AND " & WhereStringForOneRecord
                    End If
                    Try
                        If StartUpConnectString = String.Empty Then
                            localDataSet = Gallanex.Common.Data.SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                        Else
                            localDataSet = Gallanex.Common.Data.SQL.getSQLDataSet(StartUpConnectString, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                        End If
                    Catch Ex As Exception
                        LogError.Write(Ex, "GROUP:RefreshDataSetCustomParent")
                    End Try
                End If

                If lGetOpportunities = True Then
                    If ParentTableName.ToUpper = EntityName.ToUpper Then
                        SQLCurrentFrom = "FROM  [" & EntityName & "]  INNER JOIN [OPPORTUNITY_" & EntityName & "] ON [" & EntityName & "].[" & EntityName & "ID] = [OPPORTUNITY_" & EntityName & "].[" & EntityName & "ID]"
                    Else
                        SQLCurrentFrom = "FROM  [" & EntityName & "]  INNER JOIN " & ParentTableName & " ON [" & EntityName & "].[ParentEntityID] = [" & ParentTableName & "].[" & ParentTableName & "ID]  INNER JOIN [OPPORTUNITY_" & EntityName & "] ON [" & EntityName & "].[" & EntityName & "ID] = [OPPORTUNITY_" & EntityName & "].[" & EntityName & "ID]"
                    End If
                    SQLCurrentWhere = " ([" & EntityName & "].[ParentEntityID] <> '')"
                    If WhereStringForOneRecord <> String.Empty Then
                        SQLCurrentWhere = SQLCurrentWhere & " AND " & WhereStringForOneRecord
                    End If
                    Try
                        If StartUpConnectString = String.Empty Then
                            localDataSet = Gallanex.Common.Data.SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                        Else
                            localDataSet = Gallanex.Common.Data.SQL.getSQLDataSet(StartUpConnectString, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                        End If
                    Catch Ex As Exception
                        LogError.Write(Ex, "OPPORTUNITY:RefreshDataSetCustomParent")
                    End Try
                End If

                If SQLSelectDistinct Then
                    ' This holds a column name, not a WHERE clause: the entity name, a space, then
                    ' the entity name plus "ID". For EntityName "Project" it reads "Project
                    ' ProjectID".
                    Dim WhereString As String = EntityName & " " & EntityName & "ID"
                    Dim RowCountGreaterThan1000 As Boolean
                    ' The progress form is shown only above 1000 rows; with 1000 or fewer it is
                    ' created but never shown. It is disposed either way.
                    RowCountGreaterThan1000 = IIf(localDataSet.Tables(0).Rows.Count > 1000, True, False)

                    ' The progress form is always created so that the Finally block can dispose it
                    ' unconditionally.
                    Dim ProgressBar As New frmProgressBar
                    ProgressBar.Text = "Collapsing Rows (Show one row per record is ON)"
                    If RowCountGreaterThan1000 = True Then
                        ' The maximum equals the row count, so one PerformStep per row fills the
                        ' bar exactly.
                        ProgressBar.ProgressBar1.Maximum = localDataSet.Tables(0).Rows.Count
                        ProgressBar.Visible = True

                        ProgressBar.Show()
                        ProgressBar.Refresh()
                    End If
                    ' Records the first row seen for each ID. A later row with the same ID is
                    ' treated as a duplicate of that row.
                    Dim IDList As New Dictionary(Of String, String)
                    Dim RowsToDelete As New ArrayList
                    Try
                        For Each rItem As DataRow In localDataSet.Tables(0).Rows
                            If RowCountGreaterThan1000 = True Then
                                ProgressBar.ProgressBar1.PerformStep()
                                ' DoEvents lets the progress form repaint during the loop, which
                                ' runs on the UI thread.
                                Application.DoEvents()
                            End If

                            Dim IDString As String = rItem(WhereString).ToString
                            If IDList.ContainsKey(IDString) Then
                                ' merge rows here....get originals and add missing values
                                Dim AlreadySeenRows() As DataRow = Nothing
                                ' The ID text is converted to a Guid for the DataTable filter. No
                                ' primary key is set yet and no rows have been removed, so the
                                ' first match is the earliest row in table order with this ID,
                                ' which is the one being kept.
                                AlreadySeenRows = localDataSet.Tables(0).Select("(  [" & EntityName & " " & EntityName & "ID] = CONVERT('" & IDString.ToString & "',System.Guid) )")
                                If AlreadySeenRows.Length > 0 Then
                                    ' Values from the duplicate row are merged into the kept row,
                                    ' with "CONTACT" as the first argument whichever flag produced
                                    ' the data.
                                    MergeRows("CONTACT", AlreadySeenRows(0), rItem)
                                End If
                                ' Removal is deferred because removing rows from the collection
                                ' during the For Each would invalidate the enumeration. For
                                ' example, IDs A, B, A leave IDList holding A and B; the third row
                                ' is merged into the first and queued, so two rows remain.
                                RowsToDelete.Add(rItem)
                            Else
                                IDList.Add(IDString, IDString)
                            End If

                        Next

                        ' here delete all the rows we have stored
                        For Each rItem As DataRow In RowsToDelete
                            localDataSet.Tables(0).Rows.Remove(rItem)
                        Next
                    Finally
                        ' Finally closes and disposes the form even if merging throws. The
                        ' exception then reaches the outer Catch, and the method returns an empty
                        ' DataSet.
                        If RowCountGreaterThan1000 = True Then
                            ProgressBar.Close()
                        End If
                        ProgressBar.Dispose()
                    End Try

                End If

                ' The key is set only after duplicates are removed, because assigning a PrimaryKey
                ' to a column that still holds duplicate values throws. The Count checks skip the
                ' step for the empty placeholder table.
                If SQLSelectDistinct Then
                    If localDataSet.Tables.Count > 0 Then
                        If localDataSet.Tables(0).Columns.Count > 0 Then
                            localDataSet.Tables(0).PrimaryKey = New DataColumn() {localDataSet.Tables(0).Columns(0)}
                        End If
                    End If
                End If

                Return localDataSet


            Catch Ex As Exception
                ' After logging, control falls through to the empty DataSet below, so callers
                ' never receive Nothing from this method.
                LogErrorRefreshData(Ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
            End Try
        Catch Ex As Exception
            LogErrorRefreshData(Ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)

        End Try

        Dim localDataSet2 = New DataSet
        Return localDataSet2
    End Function


    ''' <summary>
    ''' WhereString is handed to SQLWhereStringfromUI, which produces the final WHERE fragment from
    ''' the UI state. No parent table is passed, so the select covers the entity table only.
    ''' </summary>
    Private Function GetCustomDataSet(ByVal WhereString As String) As DataSet

        Try
            SQLCurrentOrder = GetSortStringFromGridEx()
            SQLCurrentSelect = Me.GetSelectStringfromGridEx(HostTableName, "")
            SQLCurrentFrom = "FROM [" & EntityName & "] "
            SQLCurrentWhere = SQLWhereStringfromUI(WhereString)

            Try
                ' The confirmation check applies only when a date range row is selected in
                ' GridEX_DateRange.
                If GridEX_DateRange.SelectedItems.Count > 0 Then
                    ' The check runs only while DisplayAllDatesQueryWarning is True and the host
                    ' table is TimeSheet or Actions. Answering Yes clears the flag, so later
                    ' refreshes skip the prompt until something sets it back to True.
                    If DisplayAllDatesQueryWarning = True AndAlso ((HostTableName = ACTTableName.TimeSheet) Or (HostTableName = ACTTableName.Actions)) Then

                        ' The selected row's key is compared case-insensitively against the three
                        ' ranges with no earlier bound: "All Dates", "Past" and "Today and Past".
                        If GridEX_DateRange.SelectedItems(0).GetRow().DataRow.key.ToString.ToUpper = "All Dates".ToUpper Or GridEX_DateRange.SelectedItems(0).GetRow().DataRow.key.ToString.ToUpper = "Past".ToUpper Or GridEX_DateRange.SelectedItems(0).GetRow().DataRow.key.ToString.ToUpper = "Today and Past".ToUpper Then
                            ' No is the default button. Choosing it returns an empty DataSet
                            ' without running the query, so the caller gets zero tables rather
                            ' than the previous data.
                            If MessageBox.Show("Running this " & EntityName.ToUpper & " query could take a few minutes and return tens of thousands or records." & vbCr & vbCr & "Do you want to continue?", "Impact", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                                Dim ReturnDs As New DataSet
                                Return ReturnDs
                            Else
                                DisplayAllDatesQueryWarning = False
                            End If
                        End If
                    End If
                End If

                Dim localDataSet As DataSet
                If StartUpConnectString = String.Empty Then
                    localDataSet = Gallanex.Common.Data.SQL.getSQLDataSet(HostFramework, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                Else
                    localDataSet = Gallanex.Common.Data.SQL.getSQLDataSet(StartUpConnectString, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
                End If

                If SQLSelectDistinct Then
                    ' Unlike the parent path, no duplicate rows are collapsed before the key is
                    ' set, so column 0 must already be unique. If it is not, the assignment
                    ' throws, the error is logged, and an empty DataSet is returned.
                    localDataSet.Tables(0).PrimaryKey = New DataColumn() {localDataSet.Tables(0).Columns(0)}
                End If

                Return localDataSet

            Catch Ex As Exception
                LogErrorRefreshData(Ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)
            End Try
        Catch Ex As Exception
            LogErrorRefreshData(Ex, EntityDataMode, SQLCurrentSelect, SQLCurrentFrom, SQLCurrentWhere, SQLCurrentOrder)

        End Try
        ' Reached only after an exception has been logged. It gives callers an empty DataSet in
        ' place of the failed query's result.
        Dim EmptyDs As New DataSet
        Return EmptyDs

    End Function

End Class
