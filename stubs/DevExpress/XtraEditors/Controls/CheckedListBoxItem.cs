// Stands in for DevExpress.XtraEditors.Controls.CheckedListBoxItem (outside code that can't be had): an item of a
// CheckedListBoxControl: its value (shown as text) and its check state, read from and written to the list it is in.
namespace DevExpress.XtraEditors.Controls
{
    public class CheckedListBoxItem
    {
        private System.Windows.Forms.CheckState checkState;
        internal DevExpress.XtraEditors.CheckedListBoxControl Owner;

        public CheckedListBoxItem() { }

        public CheckedListBoxItem(object value) { Value = value; }

        public object Value { get; set; }

        /// <summary>Ticked, unticked or indeterminate; in a list, the list's tick of this item.</summary>
        public System.Windows.Forms.CheckState CheckState
        {
            get
            {
                int index = Owner == null ? -1 : Owner.IndexOfItem(this);
                return index < 0 ? checkState : Owner.GetItemCheckState(index);
            }
            set
            {
                checkState = value;
                int index = Owner == null ? -1 : Owner.IndexOfItem(this);
                if (index >= 0) Owner.SetItemCheckState(index, value);
            }
        }

        public override string ToString() { return Value == null ? string.Empty : Value.ToString(); }
    }
}
