// Stands in for DevExpress.XtraBars.BarDockStyle (outside code that can't be had): where a bar docks.
namespace DevExpress.XtraBars
{
    public enum BarDockStyle
    {
        None,
        Left,
        Top,
        Right,
        Bottom,
        Standalone
    }
}
