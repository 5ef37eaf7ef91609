// Stands in for DevExpress.Utils.Menu.DXSubMenuItem (outside code that can't be had): a menu item holding items.
namespace DevExpress.Utils.Menu
{
    public class DXSubMenuItem : DXMenuItem
    {
        private readonly DXMenuItemCollection items = new DXMenuItemCollection();

        public DXSubMenuItem() { }

        public DXSubMenuItem(string caption) : base(caption) { }

        public DXMenuItemCollection Items { get { return items; } }
    }
}
