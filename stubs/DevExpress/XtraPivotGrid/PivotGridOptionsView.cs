// Stands in for DevExpress.XtraPivotGrid.PivotGridOptionsView (outside code that can't be had): what a pivot grid shows.
namespace DevExpress.XtraPivotGrid
{
    public class PivotGridOptionsView
    {
        public bool ShowFilterHeaders { get; set; } = true;
    }
}
