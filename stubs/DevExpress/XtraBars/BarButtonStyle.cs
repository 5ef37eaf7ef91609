// Stands in for DevExpress.XtraBars.BarButtonStyle (outside code that can't be had): how a bar button behaves.
namespace DevExpress.XtraBars
{
    public enum BarButtonStyle
    {
        Default,
        Check,
        DropDown,
        CheckDropDown
    }
}
