Imports Gallanex.Common.Classes
Imports Gallanex.Common.Classes.Objects
Imports Gallanex.Common.Data
Imports Gallanex.Common.GridEx
Imports Gallanex.Common.Utilities

' Written from their callers and the designer's other members (no folder holds them).
Partial Public Class frmDashboardDesigner

    ''' <summary>
    ''' Reads the dashboard's records again with the designer's settings and shows them in the component being
    ''' designed: an external dashboard's statement on its own connection; else the designer's query, or (none set)
    ''' the statement built from the date range (All Dates, the list's first row, while none is chosen), date field (none
    ''' chosen: the settings' default date field), filter, record managers and cleared-activities option, as Open
    ''' Query builds it. The first records read give the hidden grid its columns, and the date field list its fields.
    ''' With DeferUpdate (the Defer update box) nothing is read: Update Dashboard does it. With no record manager ticked
    ''' (the statement is empty) no records are shown. The pivot gets them only after the designer's Load has given a pivot
    ''' without data its default fields. A list's view is left as the designer made it (its Load, settings and layout leave
    ''' the list alone): the view, made with no ACT! application, reads ACT!'s current lists and records in its refresh.
    ''' </summary>
    Private Sub RefreshDashboard(ByVal DeferUpdate As Boolean)
        If DeferUpdate Then Return
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim table As DataTable
            If Not String.IsNullOrEmpty(ExternalConnectionString) Then
                table = SQL.getSQLDataTable(ExternalConnectionString, GallanexEnumorators.EntityDataMode.Production, ExternalSQLString, TableName)
            Else
                Dim statement As String = QueryString
                If String.IsNullOrEmpty(statement) Then
                    Dim DateRangeFilterCondition As String = "All Dates"
                    If GridEX_DateRange.GetRow IsNot Nothing Then
                        DateRangeFilterCondition = CType(GridEX_DateRange.GetRow.DataRow, GridExFunctions.myGridEXFormatCondition).Key.ToString
                    End If
                    Dim FieldDate As String = String.Empty
                    If cboDateFields.SelectedItem IsNot Nothing Then
                        FieldDate = SQL.ConvertDataMemberForOLEDB2(ACTData.ACTTableName.None, TableName, CType(cboDateFields.SelectedItem, ObjectNamed).Value.ToString, Nothing, False, Nothing)
                    ElseIf PreferencesDashboard IsNot Nothing Then
                        FieldDate = PreferencesDashboard.GetValue("Filter.CurrentDateField")
                    End If
                    Dim RangeStart As String = CurrentDateRangeStart
                    Dim RangeEnd As String = CurrentDateRangeEnd
                    If PreferencesDashboard IsNot Nothing Then
                        RangeStart = PreferencesDashboard.GetValue("Filter.CurrentDateRangeStart")
                        RangeEnd = PreferencesDashboard.GetValue("Filter.CurrentDateRangeEnd")
                    End If
                    statement = SQL.GetDashboardSQLStatement(HostFramework, TableName, String.Empty, DateRangeFilterCondition, GetFilterCondition(FilterEditor1.FilterCondition), String.Empty, GetSelectedUsers(), FieldDate, RangeStart, RangeEnd, chkActivityCleared.Checked)
                End If
                If String.IsNullOrEmpty(statement) Then
                    table = If(DataSource Is Nothing, New DataTable(TableName), DataSource.Clone())
                Else
                    table = SQL.getSQLDataTable(HostFramework, GallanexEnumorators.EntityDataMode.Production, statement, TableName)
                End If
            End If
            DataSource = table
            If GridEX.RootTable Is Nothing OrElse GridEX.RootTable.Columns.Count = 0 Then
                GridEX.SetDataBinding(DataSource, "")
                PopulateDateFieldsGeneric()
            End If

            Select Case EntityDashboardMode
                Case GallanexEnumorators.ComponentStyle.Chart
                    If ChartControl1 IsNot Nothing Then ChartControl1.DataSource = DataSource
                Case GallanexEnumorators.ComponentStyle.Pivot, GallanexEnumorators.ComponentStyle.PivotTable
                    If PivotGridControl1 IsNot Nothing AndAlso isFormLoaded Then PivotGridControl1.DataSource = DataSource
                Case GallanexEnumorators.ComponentStyle.List, GallanexEnumorators.ComponentStyle.Grid
            End Select
        Catch ex As Exception
            LogError.Write(ex, "frmDashboardDesigner:RefreshDashboard")
        End Try
    End Sub

    ''' <summary>
    ''' Fills the date range's field list with the date columns of the dashboard's records (value: the column's data
    ''' member, as the preferences keep it; text: its caption), in order of their text. Before any are read, the hidden
    ''' grid takes the structure of the records the designer was given (none: no columns).
    ''' </summary>
    Private Sub PopulateDateFieldsGeneric()
        Try
            If Me.GridEX.RootTable Is Nothing Then Me.GridEX.SetDataBinding(DataSource, "")
            Me.cboDateFields.Items.Clear()
            Me.cboDateFields.DisplayMember = "Name"
            For Each Element As Janus.Windows.GridEX.GridEXColumn In Me.GridEX.RootTable.Columns
                If Element.DataTypeCode = TypeCode.DateTime Then
                    Me.cboDateFields.Items.Add(New ObjectNamed(Element.DataMember, If(String.IsNullOrEmpty(Element.Caption), Element.DataMember, Element.Caption)))
                End If
            Next
            Me.cboDateFields.Sorted = True
        Catch ex As Exception
            LogError.Write(ex, "Populate:PopulateDateFieldsGeneric")
        End Try
    End Sub

End Class
