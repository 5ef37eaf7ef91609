// Stands in for Janus.Windows.EditControls.UIComboBoxItemCollection (outside code that can't be had): the items of a
// UIComboBox; Add(text, value) adds an item that shows the text and stands for the value, Add(value) an item for the
// value (the callers read every item back as a UIComboBoxItem). Every member works on the combo box's own WinForms
// list (the one it shows and selects from); looking up a plain value finds the item that stands for it.
namespace Janus.Windows.EditControls
{
    public class UIComboBoxItemCollection : System.Windows.Forms.ComboBox.ObjectCollection
    {
        private readonly System.Windows.Forms.ComboBox owner;

        public UIComboBoxItemCollection(UIComboBox owner) : base(owner) { this.owner = owner; }

        private System.Windows.Forms.ComboBox.ObjectCollection List { get { return owner.Items; } }

        /// <summary>Adds an item showing the text for the value; returns its index.</summary>
        public int Add(string text, object value) { return Add(new UIComboBoxItem(value) { Text = text }); }

        /// <summary>A UIComboBoxItem as it is; any other value in an item standing for it.</summary>
        private static UIComboBoxItem Wrap(object item) { return item as UIComboBoxItem ?? new UIComboBoxItem(item); }

        public new int Add(object item) { return List.Add(Wrap(item)); }
        public new void AddRange(object[] items) { foreach (object item in items) List.Add(Wrap(item)); }
        public new void Insert(int index, object item) { List.Insert(index, Wrap(item)); }
        public new void Remove(object value) { int i = IndexOf(value); if (i >= 0) List.RemoveAt(i); }
        public new void RemoveAt(int index) { List.RemoveAt(index); }
        public new void Clear() { List.Clear(); }
        public new int Count { get { return List.Count; } }
        public new bool Contains(object value) { return IndexOf(value) >= 0; }

        /// <summary>The index of the item, or of the first item standing for the value; -1 when none.</summary>
        public new int IndexOf(object value)
        {
            int i = List.IndexOf(value);
            if (i >= 0 || value is UIComboBoxItem) return i;
            for (i = 0; i < List.Count; i++)
            {
                UIComboBoxItem item = List[i] as UIComboBoxItem;
                if (item != null && Equals(item.Value, value)) return i;
            }
            return -1;
        }

        public new object this[int index] { get { return List[index]; } set { List[index] = Wrap(value); } }
        public new void CopyTo(object[] destination, int arrayIndex) { List.CopyTo(destination, arrayIndex); }
        public new System.Collections.IEnumerator GetEnumerator() { return List.GetEnumerator(); }
    }
}
