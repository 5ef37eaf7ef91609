// Stands in for DevExpress.Utils.Menu.DXPopupMenu (outside code that can't be had): an editor's context menu.
namespace DevExpress.Utils.Menu
{
    public class DXPopupMenu : DXSubMenuItem
    {
    }
}
