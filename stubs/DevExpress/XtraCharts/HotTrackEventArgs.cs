// Stands in for DevExpress.XtraCharts.HotTrackEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace DevExpress.XtraCharts
{
    public class HotTrackEventArgs : System.EventArgs
    {
    }
}
