// Stands in for DevExpress.XtraEditors.ListBoxDrawItemEventArgs (outside code that can't be had): the event data of a
// list box's DrawItem: the item's state and the appearance it is drawn with (handlers may change it).
namespace DevExpress.XtraEditors
{
    public class ListBoxDrawItemEventArgs : System.EventArgs
    {
        private readonly DevExpress.Utils.AppearanceObject appearance = new DevExpress.Utils.AppearanceObject();

        public ListBoxDrawItemEventArgs() { }

        public ListBoxDrawItemEventArgs(int index, System.Windows.Forms.DrawItemState state) { Index = index; State = state; }

        public int Index { get; private set; }

        public System.Windows.Forms.DrawItemState State { get; private set; }

        public DevExpress.Utils.AppearanceObject Appearance { get { return appearance; } }
    }
}
