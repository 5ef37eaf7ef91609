// Stands in for DevExpress.XtraCharts.AxisY (outside code that can't be had): the value axis of an XY diagram.
namespace DevExpress.XtraCharts
{
    public class AxisY
    {
    }
}
