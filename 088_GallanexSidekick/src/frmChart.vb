Public Class frmChart
    Private gStrX As String
    Private gStrY As String
    Private gDs As DataSet
    ''' <summary>
    ''' strX and strY name columns in the "EntityItems" table of ds; they and ds are kept for
    ''' binding at load.
    ''' </summary>
    Public Sub New(ByVal strX As String, ByVal strY As String, ByVal ds As DataSet)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        gStrX = strX
        gStrY = strY
        gDs = ds
    End Sub

    Private Sub frmChart_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clearing first leaves exactly one series on the chart, whatever the designer added.
        ChartControl1.Series.Clear()
        ' Create a series of the Bar type.
        Dim series1 As New DevExpress.XtraCharts.Series("Series1", DevExpress.XtraCharts.ViewType.Bar)

        ' Add the series to the chart.
        ChartControl1.Series.Add(series1)

        ' If ds has no table of this name, the chart gets no data source.
        ChartControl1.DataSource = gDs.Tables("EntityItems")
        ' Specify data members to bind the series.
        series1.ArgumentScaleType = DevExpress.XtraCharts.ScaleType.Qualitative
        ' Qualitative makes each distinct X value its own category, in data order.
        series1.ArgumentDataMember = gStrX
        series1.ValueScaleType = DevExpress.XtraCharts.ScaleType.Numerical
        ' The Y column must hold numbers for the numerical value scale.
        series1.ValueDataMembers.AddRange(New String() {gStrY})
        series1.PointOptions.PointView = DevExpress.XtraCharts.PointView.ArgumentAndValues

        If series1.View.ToString = DevExpress.XtraCharts.ViewType.Pie.ToString Then
            series1.LegendPointOptions.ValueNumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Percent
            series1.PointOptions.ValueNumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Percent
            ChartControl1.Legend.Visible = False
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Create the Wizard instance.
        Dim wizard As New DevExpress.XtraCharts.Wizard.ChartWizard(Me.ChartControl1)
        ' Launch the Wizard.
        If wizard.ShowDialog() = DialogResult.OK Then
        End If

    End Sub
End Class
