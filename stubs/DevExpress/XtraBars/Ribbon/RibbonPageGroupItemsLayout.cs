// Stands in for DevExpress.XtraBars.Ribbon.RibbonPageGroupItemsLayout (outside code that can't be had): how a
// ribbon group arranges its items.
namespace DevExpress.XtraBars.Ribbon
{
    public enum RibbonPageGroupItemsLayout
    {
        Default,
        ThreeRows
    }
}
