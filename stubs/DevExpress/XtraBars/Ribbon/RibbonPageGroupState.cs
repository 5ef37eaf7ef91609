// Stands in for DevExpress.XtraBars.Ribbon.RibbonPageGroupState (outside code that can't be had): whether a
// ribbon group shows expanded or collapsed.
namespace DevExpress.XtraBars.Ribbon
{
    public enum RibbonPageGroupState
    {
        Auto,
        Expanded
    }
}
