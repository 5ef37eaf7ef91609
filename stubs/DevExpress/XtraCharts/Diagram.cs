// Stands in for DevExpress.XtraCharts.Diagram (outside code that can't be had): the area a chart draws its series in.
namespace DevExpress.XtraCharts
{
    public class Diagram
    {
    }
}
