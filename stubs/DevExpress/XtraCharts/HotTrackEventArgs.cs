// Stands in for DevExpress.XtraCharts.HotTrackEventArgs (outside code that can't be had): the object of a chart the
// mouse is over or clicked (a series point, as AdditionalObject) and what lies there.
namespace DevExpress.XtraCharts
{
    public class HotTrackEventArgs : System.EventArgs
    {
        public HotTrackEventArgs() : this(null) { }

        public HotTrackEventArgs(SeriesPoint point) { AdditionalObject = point; HitInfo = new ChartHitInfo(point); }

        public object AdditionalObject { get; private set; }
        public ChartHitInfo HitInfo { get; private set; }
    }
}
