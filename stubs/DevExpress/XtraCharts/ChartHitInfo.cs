// Stands in for DevExpress.XtraCharts.ChartHitInfo (outside code that can't be had): what lies under the mouse on a
// chart (the point, where it is one).
namespace DevExpress.XtraCharts
{
    public class ChartHitInfo
    {
        public ChartHitInfo(SeriesPoint seriesPoint) { SeriesPoint = seriesPoint; }

        public SeriesPoint SeriesPoint { get; private set; }
    }
}
