// Stands in for DevExpress.XtraPivotGrid.PivotGridOptionsMenu (outside code that can't be had): which context menus a
// pivot grid offers.
namespace DevExpress.XtraPivotGrid
{
    public class PivotGridOptionsMenu
    {
        public bool EnableFieldValueMenu { get; set; } = true;
        public bool EnableHeaderAreaMenu { get; set; } = true;
        public bool EnableHeaderMenu { get; set; } = true;
    }
}
