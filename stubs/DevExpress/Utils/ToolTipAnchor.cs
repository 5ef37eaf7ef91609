// Stands in for DevExpress.Utils.ToolTipAnchor: what a tool tip is placed against.
namespace DevExpress.Utils
{
    public enum ToolTipAnchor
    {
        Default,
        Object,
        Cursor
    }
}
