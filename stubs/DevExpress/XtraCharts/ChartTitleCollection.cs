// Stands in for DevExpress.XtraCharts.ChartTitleCollection (outside code that can't be had): the titles of a chart.
namespace DevExpress.XtraCharts
{
    public class ChartTitleCollection : System.Collections.Generic.List<ChartTitle>
    {
    }
}
