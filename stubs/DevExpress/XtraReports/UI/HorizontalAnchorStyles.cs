// Stands in for DevExpress.XtraReports.UI.HorizontalAnchorStyles (outside code that can't be had): the page edges a control is anchored to.
namespace DevExpress.XtraReports.UI
{
    [System.Flags]
    public enum HorizontalAnchorStyles
    {
        None = 0,
        Left = 1,
        Right = 2,
        Both = Left | Right
    }
}
