// Stands in for DevExpress.XtraCharts.Series (outside code that can't be had): one series of a chart: its view, the
// data member of its arguments, how the arguments are scaled and how values are summarised.
namespace DevExpress.XtraCharts
{
    public class Series
    {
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
        public ValueDataMemberCollection ValueDataMembers { get; } = new ValueDataMemberCollection();
        public PointOptions PointOptions { get; } = new PointOptions();
        public PointOptions LegendPointOptions { get; } = new PointOptions();

        /// <summary>The view of the series' ViewType.</summary>
        public SeriesViewBase View { get { return new SeriesViewBase(ViewType); } }
    }
}
