// Stands in for DevExpress.XtraCharts.Series (outside code that can't be had): one series of a chart: its view, the
// data member of its arguments, how the arguments are scaled and how values are summarised.
namespace DevExpress.XtraCharts
{
    public class Series : SeriesBase, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }

        public Series() { }
        public Series(string name, ViewType viewType) { Name = name; ViewType = viewType; }

        public string Name { get; set; }
        public ViewType ViewType { get; set; }
        public string ArgumentDataMember { get; set; }
        public string LegendText { get; set; }
        public ScaleType ArgumentScaleType { get; set; }
        /// <summary>The summary of the values that share an argument, e.g. COUNT().</summary>
        public string SummaryFunction { get; set; }
        public bool ShowInLegend { get; set; } = true;
        public ScaleType ValueScaleType { get; set; }
        public PointOptions PointOptions { get; } = new PointOptions();
        public PointOptions LegendPointOptions { get; } = new PointOptions();
        /// <summary>The filters on the chart's data rows that the series shows.</summary>
        public DataFilterCollection DataFilters { get; } = new DataFilterCollection();

        /// <summary>Shows the series in another view.</summary>
        public void ChangeView(ViewType viewType) { ViewType = viewType; }

        /// <summary>The view of the series' ViewType.</summary>
        public SeriesViewBase View { get { return new SeriesViewBase(ViewType); } }
    }
}
