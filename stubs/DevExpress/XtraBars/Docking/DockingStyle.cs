// Stands in for DevExpress.XtraBars.Docking.DockingStyle (outside code that can't be had): where a dock panel docks
namespace DevExpress.XtraBars.Docking
{
    public enum DockingStyle
    {
        Float,
        Top,
        Bottom,
        Left,
        Right,
        Fill
    }
}
