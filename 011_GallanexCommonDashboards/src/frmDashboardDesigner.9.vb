' Rebuilds the chart's series from the designer's combo boxes, saving the chart to a temp file
' first so a failed change can be rolled back. It also reloads the dashboard when two checkboxes
' change and opens the gauge-style and pivot-field dialogs. Its last handler replaces every chart
' series with one filtered bar series per enabled rule returned by the series builder.
' ChartControl1, the combo selections, TableName and chkDeferUpdate are the state these methods
' share.
Imports Act.UI
Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports Janus.Windows.GridEX
Imports Gallanex.Common.WebService

Partial Public Class frmDashboardDesigner
    Inherits Gallanex.Common.Classes.CustomControls.FormGallanex

#Region "Change Chart UI"

    ''' <summary>
    ''' Applies appearance, view type, argument and summary function to each series, then X axis
    ''' date-time settings and label formatting; on most errors it reloads the saved snapshot.
    ''' </summary>
    Private Sub RefreshChartUI()

        ' The name is the temp folder, a random file name passed through
        ' Utilities.Computer.JustFileNameNoExt, and a .cht extension.
        Dim ChartTempFile As String = System.IO.Path.GetTempPath & Utilities.Computer.JustFileNameNoExt(System.IO.Path.GetRandomFileName) & ".cht"

        ' Saved before anything changes, because the non-datamember catch branch reloads exactly
        ' this file to undo a failed change.
        ChartControl1.SaveToFile(ChartTempFile)

        Try
            ChartControl1.AppearanceName = cboAppearanceName.SelectedItem.ToString

            For Each __series As Series In ChartControl1.Series
                If cboChartType.SelectedItem.ToString.ToUpper.Contains("POLAR") Then
                    ' Enum.Parse needs the combo text to match a ViewType member name; if it
                    ' doesn't, the exception lands in the outer catch and triggers the restore.
                    __series.ChangeView(System.Enum.Parse(GetType(ViewType), cboChartType.SelectedItem.ToString))
                Else
                    __series.ChangeView(System.Enum.Parse(GetType(ViewType), cboChartType.SelectedItem.ToString))
                End If
                ' The member is cleared, the scale type is taken from the selected item's Value,
                ' and then the member is set to that item's DisplayName.
                __series.ArgumentDataMember = String.Empty
                __series.ArgumentScaleType = DirectCast(DirectCast(cboArgument.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).Value, DevExpress.XtraCharts.ScaleType)
                __series.ArgumentDataMember = DirectCast(cboArgument.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).DisplayName

                'these charts together don't allow a value argument. that is why we remove the value from these charts
                If cboChartType.SelectedItem.ToString.ToUpper.Contains("BUBBLE") Or
                    cboChartType.SelectedItem.ToString.ToUpper.Contains("RANGEAREA") Or
                    cboChartType.SelectedItem.ToString.ToUpper.Contains("STOCK") Or
                    cboChartType.SelectedItem.ToString.ToUpper.Contains("CANDLESTICK") Or
                    cboChartType.SelectedItem.ToString.ToUpper.Contains("SIDEBYSIDERANGEBAR") Or
                    cboChartType.SelectedItem.ToString.ToUpper.Contains("RANGEBAR") Or
                    cboChartType.SelectedItem.ToString.ToUpper.Contains("SIDEBYSIDEGANTT") Or
                    cboChartType.SelectedItem.ToString.ToUpper.Contains("GANTT") Then

                    ' These view types take no value aggregate, so the panel is hidden and the
                    ' series summary function is blanked.
                    pnlValueSummaryFunction.Visible = False
                    __series.SummaryFunction = ""

                Else

                    pnlValueSummaryFunction.Visible = True

                    ' With no aggregate chosen, only this series' summary setup is skipped.
                    ' Because every series reads the same combo, none of them gets a new summary
                    ' function.
                    If cboValue.SelectedItem Is Nothing Then Continue For

                    'COUNT IS A SPECIAL FUNCTION HERE
                    If cboValue.SelectedItem.ToString.ToUpper = "COUNT" Then

                        ' COUNT needs no field, so the field combo is disabled while it is chosen.
                        __series.SummaryFunction = "COUNT()"
                        cboValueField.Enabled = False

                    Else

                        cboValueField.Enabled = True

                        If cboValueField.SelectedIndex > -1 Then

                            ' Example: aggregate "Sum" with field "Amount" gives "SUM([AMOUNT])";
                            ' the field name is upper-cased too. With no field selected, the
                            ' series keeps its previous summary function.
                            __series.SummaryFunction = (cboValue.SelectedItem.ToString & "([" & DirectCast(cboValueField.SelectedItem, Gallanex.Common.Classes.Objects.ObjectNamed).DisplayName & "])").ToUpper

                        End If

                    End If

                End If
            Next

            ' The scale-mode panel applies only to XY diagrams; other diagram types hide it.
            If Not TypeOf ChartControl1.Diagram Is XYDiagram Then

                pnlScaleMode.Visible = False

            Else

                pnlScaleMode.Visible = True

                ' Failures while setting the axis are swallowed, so label formatting and the UI
                ' refresh still run.
                Try
                    CType(ChartControl1.Diagram, XYDiagram).AxisX.DateTimeScaleMode = DirectCast(Me.cboXAxisScaleMode.SelectedItem, DevExpress.XtraCharts.DateTimeScaleMode)

                    If DirectCast(Me.cboXAxisScaleMode.SelectedItem, DevExpress.XtraCharts.DateTimeScaleMode) = 0 Then

                        ' Measure unit and grid alignment are set only when the selected scale
                        ' mode equals the enum's zero value.
                        CType(ChartControl1.Diagram, XYDiagram).AxisX.DateTimeMeasureUnit = DirectCast(Me.cboXAxisMeasureUnit.SelectedItem, DevExpress.XtraCharts.DateTimeMeasurementUnit)

                        If True Then  'use is active

                            CType(ChartControl1.Diagram, XYDiagram).AxisX.DateTimeGridAlignment = DirectCast(Me.cboXAxisMeasureUnit.SelectedItem, DevExpress.XtraCharts.DateTimeMeasurementUnit)

                        Else

                            CType(ChartControl1.Diagram, XYDiagram).AxisX.DateTimeGridAlignment = DirectCast(Me.cboXAxisGridUnit.SelectedItem, DevExpress.XtraCharts.DateTimeMeasurementUnit)

                        End If

                    End If

                Catch ex As Exception

                End Try
            End If

            ' This runs whatever the diagram type, so the unit combos follow the scale-mode combo
            ' even when its panel is hidden.
            If DirectCast(Me.cboXAxisScaleMode.SelectedItem, DevExpress.XtraCharts.DateTimeScaleMode) = 0 Then
                cboXAxisMeasureUnit.Enabled = True
                cboXAxisGridUnit.Enabled = True
            Else
                cboXAxisMeasureUnit.Enabled = False
                cboXAxisGridUnit.Enabled = False
            End If

            SetLabelFormatting()

        Catch ex As Exception

            ' A missing datamember leaves the chart as changed, without restoring it; the user is
            ' told to add the field to the list view first.
            If ex.Message.StartsWith("The datasource doesn't contain a datamember with the") Then

                MessageBox.Show("Please add the selected field into the list view before selecting it on the chart." & vbCr & vbCr & ex.Message, "Dashboard", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Else

                ' Every other error reloads the snapshot, refreshes the dashboard using the
                ' defer-update setting, and refreshes the UI.
                MessageBox.Show(ex.Message & vbCr & vbCr & "Please change the field dropdown to a numeric field.", "Dashboard", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                If System.IO.File.Exists(ChartTempFile) Then
                    ChartControl1.LoadFromFile(ChartTempFile)
                    RefreshDashboard(chkDeferUpdate.Checked)
                    RefresUI()
                End If
            End If

            ' Both branches log under the "SetChartAppearance" label.
            Utilities.LogError.Write(ex, "SetChartAppearance")

        End Try

        If System.IO.File.Exists(ChartTempFile) Then System.IO.File.Delete(ChartTempFile)

        ' This runs on success and failure alike, so after a restore the UI is refreshed twice.
        RefresUI()

    End Sub

#End Region

    ''' <summary>
    ''' Any change reloads the dashboard, deferred or not according to chkDeferUpdate.
    ''' </summary>
    Private Sub chkActivityCleared_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkActivityCleared.CheckedChanged

        RefreshDashboard(chkDeferUpdate.Checked)

    End Sub

    ''' <summary>
    ''' This handler is wired to chkACTOLEReader and reloads the dashboard the same way.
    ''' </summary>
    Private Sub chkUseACTSDKFramework_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkACTOLEReader.CheckedChanged

        RefreshDashboard(chkDeferUpdate.Checked)

    End Sub

    Private Sub btnGuageStyleManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuageStyleManager.Click
        OpenGuageStyleManager()
    End Sub

    Private Sub btnGuageStyleChooser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuageStyleChooser.Click
        OpenGuageStyleChooser()
    End Sub

    Private Sub btnProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProperty.Click

        Try
            ' The dialog receives the pivot grid's own field collection; errors are only logged,
            ' not shown.
            Using _Fields As New frmPropertiesPivotField(Me.PivotGridControl1.Fields)
                _Fields.ShowDialog()
            End Using

        Catch ex As Exception

            Utilities.LogError.Write(ex, "btnProperty_Click")

        End Try

    End Sub

    ''' <summary>
    ''' Takes the argument settings from the first series, asks the series builder for rules, then
    ''' replaces all series with one Bar series per enabled rule row.
    ''' </summary>
    Private Sub uiBtnCreateSeries_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiBtnCreateSeries.Click

        Try

            If Not ChartControl1 Is Nothing Then

                ' The first series is the template for the new ones, so an empty chart stops here.
                If ChartControl1.Series.Count = 0 Then

                    MessageBox.Show("Need at least one series to copy into the new series.", "Impact", MessageBoxButtons.OK)
                    Exit Sub

                End If

                Dim _argumentDataMember As String = ChartControl1.Series(0).ArgumentDataMember
                ' The scale type is held as a String and converted back with CType for each new
                ' series.
                Dim _argumentScaleType As String = ChartControl1.Series(0).ArgumentScaleType

                Dim _SeriesList As New Gallanex.Common.GridEx.Rules
                Dim _TableSelected As String = String.Empty
                Using f As New frmSeriesBuilder(HostFramework, oDSUsers, TableName, GridEX)

                ' Cancelling returns before Series.Clear, so the existing series stay untouched.
                If f.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                    _SeriesList = f.GetSeries 'Will return the Dataset based upon activity, history, contact and users
                    _TableSelected = f.SelectedSeries

                Else

                    Exit Sub 'end - nothing more to do here

                End If
                End Using

                'remove the default series
                ChartControl1.Series.Clear()

                ' Rows come from the "Rules" table. Rows whose isEnabled is False are skipped, so
                ' if no row is enabled the chart is left with no series.
                For Each row1 As DataRow In _SeriesList.Tables("Rules").Rows

                    If DirectCast(row1("isEnabled"), Boolean) = True Then

                        ' The name is used for the series name, the legend text and the filter
                        ' value alike.
                        Dim EmployeeName As String = row1("Column2").ToString
                        Dim series As New DevExpress.XtraCharts.Series(EmployeeName, DevExpress.XtraCharts.ViewType.Bar)
                        series.LegendText = EmployeeName

                        ' COUNT() makes each bar the number of rows that pass this series' filter.
                        series.SummaryFunction = "COUNT()"

                        series.ArgumentDataMember = _argumentDataMember
                        series.ArgumentScaleType = CType(_argumentScaleType, DevExpress.XtraCharts.ScaleType)
                        series.Label.LineVisible = True
                        series.Label.TextOrientation = DevExpress.XtraCharts.TextOrientation.Horizontal
                        ChartControl1.Series.Add(series)

                        ' For USERS the filter column depends on TableName: "Activity" gives
                        ' "Activity ORGANIZER", and any other table, CONTACT_CONTACT included,
                        ' gives "<TableName> RECORD_MANAGER". The comparison is case-insensitive,
                        ' but TableName keeps its original case in the column name.
                        If _TableSelected = "USERS" Then

                            If TableName.ToUpper = "CONTACT_CONTACT" Then
                                series.DataFilters.Add(TableName & " RECORD_MANAGER", "System.String", DevExpress.XtraCharts.DataFilterCondition.Equal, EmployeeName)
                            ElseIf TableName.ToUpper = "ACTIVITY" Then
                                series.DataFilters.Add(TableName & " ORGANIZER", "System.String", DevExpress.XtraCharts.DataFilterCondition.Equal, EmployeeName)
                            Else
                                series.DataFilters.Add(TableName & " RECORD_MANAGER", "System.String", DevExpress.XtraCharts.DataFilterCondition.Equal, EmployeeName)
                            End If

                        Else

                            ' For any other selection, the selected series name itself is the
                            ' filter column.
                            series.DataFilters.Add(_TableSelected, "System.String", DevExpress.XtraCharts.DataFilterCondition.Equal, EmployeeName)

                        End If

                    End If

                Next

                ' Redraws the chart with the new series and their filters.
                ChartControl1.RefreshData()

            Else

                MessageBox.Show("This feature only supported on charts.", "Impact", MessageBoxButtons.OK)

            End If

        Catch ex As Exception

            ' Failures are only logged; the chart may already have lost its old series at this
            ' point.
            Utilities.LogError.Write(ex, "uiBtnCreateSeries_Click")

        End Try

    End Sub

End Class
