// Stands in for DevExpress.XtraBars.BarItemVisibility (outside code that can't be had): when a bar item is shown.
namespace DevExpress.XtraBars
{
    public enum BarItemVisibility
    {
        Always,
        Never,
        OnlyInCustomizing,
        OnlyInRuntime
    }
}
