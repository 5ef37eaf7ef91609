// Stands in for DevExpress.XtraCharts.AxisRange (outside code that can't be had): the range an axis shows and whether
// it leaves margins at its sides.
namespace DevExpress.XtraCharts
{
    public class AxisRange
    {
        public bool SideMarginsEnabled { get; set; } = true;

        /// <summary>The range the axis scrolls over.</summary>
        public ScrollingRange ScrollingRange { get; } = new ScrollingRange();
    }
}
