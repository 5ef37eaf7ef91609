// Stands in for DevExpress.Utils.Menu.DXMenuItemCollection (outside code that can't be had): the items of a menu, in order.
namespace DevExpress.Utils.Menu
{
    public class DXMenuItemCollection : System.Collections.ObjectModel.Collection<DXMenuItem>
    {
    }
}
