// Stands in for DevExpress.XtraCharts.ChartControl (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraCharts
{
    public class ChartControl : System.Windows.Forms.Control
    {
        public event System.EventHandler<DevExpress.XtraCharts.HotTrackEventArgs> ObjectHotTracked;
        public event System.EventHandler<DevExpress.XtraCharts.HotTrackEventArgs> ObjectSelected;

    }
}
