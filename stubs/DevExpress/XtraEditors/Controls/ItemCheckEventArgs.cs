// Stands in for DevExpress.XtraEditors.Controls.ItemCheckEventArgs (outside code that can't be had): the item of a
// checked list whose state changed, and its new state.
namespace DevExpress.XtraEditors.Controls
{
    public class ItemCheckEventArgs : System.EventArgs
    {
        public ItemCheckEventArgs(int index, System.Windows.Forms.CheckState state) { Index = index; State = state; }

        public int Index { get; }
        public System.Windows.Forms.CheckState State { get; }
    }
}
