// Stands in for DevExpress.XtraBars.Ribbon.ShowPageHeadersMode (outside code that can't be had): whether a ribbon shows its page tabs.
namespace DevExpress.XtraBars.Ribbon
{
    public enum ShowPageHeadersMode
    {
        Default,
        Show,
        Hide,
        ShowOnMultiplePages
    }
}
