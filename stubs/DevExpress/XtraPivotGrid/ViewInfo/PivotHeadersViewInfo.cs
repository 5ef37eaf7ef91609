// Stands in for DevExpress.XtraPivotGrid.ViewInfo.PivotHeadersViewInfo (outside code that can't be had): the bounds of
// a header area of a pivot grid.
namespace DevExpress.XtraPivotGrid.ViewInfo
{
    public class PivotHeadersViewInfo
    {
        public PivotHeadersViewInfo(System.Drawing.Rectangle bounds) { Bounds = bounds; }

        public System.Drawing.Rectangle Bounds { get; }
    }
}
