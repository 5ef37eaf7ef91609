// Stands in for DevExpress.XtraNavBar.NavBarDragDrop (outside code that can't be had): what a
// navigation bar lets the user drag (flags).
namespace DevExpress.XtraNavBar
{
    [System.Flags]
    public enum NavBarDragDrop
    {
        None = 0,
        AllowLinkDragDrop = 1,
        AllowGroupDragDrop = 2
    }
}
