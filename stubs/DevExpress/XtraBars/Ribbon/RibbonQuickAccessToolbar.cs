// Stands in for DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbar (outside code that can't be had): the ribbon's quick-access bar settings, kept as set.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonQuickAccessToolbar
    {
        public bool ShowCustomizeItem { get; set; } = true;
    }
}
