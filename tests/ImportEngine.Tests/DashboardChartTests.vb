Imports Xunit
Imports DevExpress.XtraCharts
Imports Gallanex.Common.Dashboards

Public Class DashboardChartTests

    ''' <summary>A new activity chart gets one bar series counting the activities per week of their start date.</summary>
    <Fact>
    Public Sub DefaultSeriesCountsActivitiesPerWeek()
        Dim Chart As New ChartControl
        Charts.AddDefaultSeries(Chart, "Activity")
        Dim S As Series = Assert.Single(Chart.Series)
        Assert.Equal("ACTIVITY START_DATE_TIME", S.ArgumentDataMember)
        Assert.Equal(ViewType.Bar, S.ViewType)
        Assert.Equal("COUNT()", S.SummaryFunction)
        Assert.Equal(ScaleType.DateTime, S.ArgumentScaleType)
        Assert.Equal("Activity", Assert.Single(Chart.Titles).Text)
        Dim Axis As AxisX = CType(Chart.Diagram, XYDiagram).AxisX
        Assert.Equal(DateTimeScaleMode.Manual, Axis.DateTimeScaleMode)
        Assert.Equal(DateTimeMeasurementUnit.Week, Axis.DateTimeMeasureUnit)
    End Sub

    ''' <summary>A chart that has a series already keeps it: no default series or title is added.</summary>
    <Fact>
    Public Sub ChartWithASeriesIsLeftAsItIs()
        Dim Chart As New ChartControl
        Chart.Series.Add(New Series("Amounts", ViewType.Line))
        Charts.AddDefaultSeries(Chart, "Opportunity")
        Assert.Equal("Amounts", Assert.Single(Chart.Series).Name)
        Assert.Empty(Chart.Titles)
    End Sub

End Class
