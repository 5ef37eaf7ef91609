// Stands in for DevExpress.XtraCharts.PointView (outside code that can't be had): what a series point's label shows.
namespace DevExpress.XtraCharts
{
    public enum PointView { Undefined, Argument, Values, ArgumentAndValues, SeriesName }
}
