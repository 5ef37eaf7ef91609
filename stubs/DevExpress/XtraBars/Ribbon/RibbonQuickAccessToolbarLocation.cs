// Stands in for DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation (outside code that can't be had): where the ribbon's quick-access bar sits.
namespace DevExpress.XtraBars.Ribbon
{
    public enum RibbonQuickAccessToolbarLocation
    {
        Default,
        Above,
        Below,
        Hidden
    }
}
