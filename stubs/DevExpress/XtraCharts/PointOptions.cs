// Stands in for DevExpress.XtraCharts.PointOptions (outside code that can't be had): what a series' point labels (or legend entries) show.
namespace DevExpress.XtraCharts
{
    public class PointOptions
    {
        public PointView PointView { get; set; } = PointView.Values;
        public NumericOptions ValueNumericOptions { get; } = new NumericOptions();
    }
}
