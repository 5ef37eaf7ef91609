// Stands in for DevExpress.XtraCharts.ViewType (outside code that can't be had): the kind of a series' view.
namespace DevExpress.XtraCharts
{
    public enum ViewType { Bar, StackedBar, Line, Spline, Area, Point, Pie, Doughnut, Funnel }
}
