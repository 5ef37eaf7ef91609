// Stands in for DevExpress.XtraBars.Docking.DockVisibility (outside code that can't be had): whether a dock panel shows
namespace DevExpress.XtraBars.Docking
{
    public enum DockVisibility
    {
        Visible,
        Hidden,
        AutoHide
    }
}
