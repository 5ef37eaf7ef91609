// Stands in for DevExpress.XtraEditors.Controls.BeforeShowMenuEventArgs (outside code that can't be had): the event
// data of an editor's BeforeShowMenu: the context menu about to show, which handlers may add items to.
namespace DevExpress.XtraEditors.Controls
{
    public class BeforeShowMenuEventArgs : System.EventArgs
    {
        public BeforeShowMenuEventArgs() : this(new DevExpress.Utils.Menu.DXPopupMenu()) { }

        public BeforeShowMenuEventArgs(DevExpress.Utils.Menu.DXPopupMenu menu) { Menu = menu; }

        public DevExpress.Utils.Menu.DXPopupMenu Menu { get; private set; }
    }
}
