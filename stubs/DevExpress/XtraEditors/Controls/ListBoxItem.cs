// Stands in for DevExpress.XtraEditors.Controls.ListBoxItem: an entry of a DevExpress list box, its value (the base of
// ImageListBoxItem).
namespace DevExpress.XtraEditors.Controls
{
    public class ListBoxItem
    {
        public ListBoxItem() { }

        public ListBoxItem(object value) { Value = value; }

        public object Value { get; set; }

        public override string ToString() { return Value == null ? string.Empty : Value.ToString(); }
    }
}
