// Stands in for DevExpress.XtraCharts.Legend (outside code that can't be had): a chart's legend.
namespace DevExpress.XtraCharts
{
    public class Legend
    {
        public bool Visible { get; set; } = true;
    }
}
