// Stands in for DevExpress.XtraEditors.Controls.CheckedListBoxItemCollection (outside code that can't be had): a
// CheckedListBoxControl's items: each value added is held as a CheckedListBoxItem (shown by its value's text).
namespace DevExpress.XtraEditors.Controls
{
    public class CheckedListBoxItemCollection : System.Collections.IEnumerable
    {
        private readonly DevExpress.XtraEditors.CheckedListBoxControl owner;

        internal CheckedListBoxItemCollection(DevExpress.XtraEditors.CheckedListBoxControl owner) { this.owner = owner; }

        /// <summary>Adds a value (or an item) and returns its index.</summary>
        public int Add(object value)
        {
            CheckedListBoxItem item = value as CheckedListBoxItem ?? new CheckedListBoxItem(value);
            System.Windows.Forms.CheckState state = item.CheckState;
            item.Owner = owner;
            int index = owner.BaseItems.Add(item);
            owner.SetItemCheckState(index, state);
            return index;
        }

        /// <summary>Adds a value, ticked or not, and returns its index.</summary>
        public int Add(object value, bool isChecked)
        {
            int index = Add(value);
            owner.SetItemChecked(index, isChecked);
            return index;
        }

        public void Clear() { owner.BaseItems.Clear(); }

        public int Count { get { return owner.BaseItems.Count; } }

        public CheckedListBoxItem this[int index] { get { return (CheckedListBoxItem)owner.BaseItems[index]; } }

        public System.Collections.IEnumerator GetEnumerator() { return owner.BaseItems.GetEnumerator(); }
    }
}
