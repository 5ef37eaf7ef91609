// Stands in for DevExpress.XtraBars.Commands.Ribbon.ShowCaptionButtonMode (outside code that can't be had):
// which caption buttons a command ribbon group shows.
namespace DevExpress.XtraBars.Commands.Ribbon
{
    public enum ShowCaptionButtonMode
    {
        ShowAllExpandCollapse
    }
}
