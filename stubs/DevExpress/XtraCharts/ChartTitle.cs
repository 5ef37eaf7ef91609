// Stands in for DevExpress.XtraCharts.ChartTitle (outside code that can't be had): a title of a chart.
namespace DevExpress.XtraCharts
{
    public class ChartTitle
    {
        public string Text { get; set; }
        public bool Visible { get; set; } = true;
    }
}
