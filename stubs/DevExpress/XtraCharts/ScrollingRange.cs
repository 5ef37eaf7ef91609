// Stands in for DevExpress.XtraCharts.ScrollingRange (outside code that can't be had): the range an axis scrolls over.
namespace DevExpress.XtraCharts
{
    public class ScrollingRange
    {
        public bool SideMarginsEnabled { get; set; } = true;
    }
}
