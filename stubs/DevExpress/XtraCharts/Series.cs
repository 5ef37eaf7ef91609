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
    }
}
