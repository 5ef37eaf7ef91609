' Adds a default date-count bar chart to a DevExpress ChartControl for a named table, and logs
' failures instead of letting them propagate. AddDefaultSeries returns without changes when the
' table is "ExternalSQL" or when the chart already has series. Otherwise it adds a hidden title
' holding the table name and a single bar series that counts records per week on a date column.
' The date column depends on the table.
Imports DevExpress.XtraCharts
Public Class Charts
    Public Shared Sub AddDefaultSeries(ByVal ChartControl As ChartControl, ByVal TableName As String)
        Try
            Dim pSeries As Series
            ' The comparison ignores case on both sides, so "externalsql" also exits.
            If TableName.ToUpper = "ExternalSQL".ToUpper Then
                Exit Sub
            End If

            ' Acting only on an empty chart keeps a configured chart's series and titles from
            ' being replaced.
            If ChartControl.Series.Count = 0 Then
                Dim ChartTitle As New DevExpress.XtraCharts.ChartTitle
                ChartTitle.Text = TableName
                ChartTitle.Visible = False
                ChartControl.Titles.Clear()
                ChartControl.Series.Clear()
                ChartControl.Titles.Add(ChartTitle)

                pSeries = New DevExpress.XtraCharts.Series("Created dates", DevExpress.XtraCharts.ViewType.Bar)
                ' The argument member is the upper-cased table name, a space, then the date
                ' column. For example, "contact" gives "CONTACT CREATE_DATE", and "opportunity"
                ' gives "OPPORTUNITY ACTUAL_CLOSE_DATE". Any table that is not listed falls back
                ' to CREATE_DATE.
                Select Case TableName.ToUpper
                    Case "ACTIVITY"
                        pSeries.ArgumentDataMember = TableName.ToUpper & " START_DATE_TIME"
                        pSeries.LegendText = "Start Date"
                    Case "COMPANY"
                        pSeries.ArgumentDataMember = TableName.ToUpper & " CREATE_DATE"
                        pSeries.LegendText = "Create Date"
                    Case "CONTACT"
                        pSeries.ArgumentDataMember = TableName.ToUpper & " CREATE_DATE"
                        pSeries.LegendText = "Create Date"
                    Case "GROUP"
                        pSeries.ArgumentDataMember = TableName.ToUpper & " CREATE_DATE"
                        pSeries.LegendText = "Create Date"
                    Case "HISTORY"
                        pSeries.ArgumentDataMember = TableName.ToUpper & " START_DATE_TIME"
                        pSeries.LegendText = "Start Date"
                    Case "NOTE"
                        pSeries.ArgumentDataMember = TableName.ToUpper & " CREATE_DATE"
                        pSeries.LegendText = "Create Date"
                    Case "OPPORTUNITY"
                        pSeries.ArgumentDataMember = TableName.ToUpper & " ACTUAL_CLOSE_DATE"
                        pSeries.LegendText = "Close Date"
                    Case Else
                        pSeries.ArgumentDataMember = TableName.ToUpper & " CREATE_DATE"
                        pSeries.LegendText = "Create Date"
                End Select
                pSeries.ArgumentScaleType = ScaleType.Qualitative
                ' COUNT() makes each bar the number of rows that fall on the same argument, not a
                ' sum of values.
                pSeries.SummaryFunction = "COUNT()"
                ' This assignment replaces the Qualitative one above, so the series ends up on a
                ' DateTime scale.
                pSeries.ArgumentScaleType = DevExpress.XtraCharts.ScaleType.DateTime
                pSeries.ShowInLegend = False

                ChartControl.Series.Add(pSeries)

                ChartControl.PaletteName = "In A Fog"
                ChartControl.AppearanceNameSerializable = "Light"
                ' The cast assumes the diagram is an XYDiagram. If it is not, the exception is
                ' caught and logged below.
                CType(ChartControl.Diagram, XYDiagram).AxisX.DateTimeScaleMode = DateTimeScaleMode.Manual
                ' With manual mode and a week unit, dates are grouped by week, so each bar counts
                ' a week's records.
                CType(ChartControl.Diagram, XYDiagram).AxisX.DateTimeMeasureUnit = DateTimeMeasurementUnit.Week

            End If
        Catch ex As Exception
            Utilities.LogError.Write(ex, "Chart:AddDefaultSeries")
        End Try
    End Sub
End Class
