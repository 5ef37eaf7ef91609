// Stands in for DevExpress.XtraEditors.Controls.ImageListBoxItemCollection (outside code that can't be had): the items
// of an ImageListBoxControl; Add(value, imageIndex) adds an ImageListBoxItem of that value and image. Every member
// works on the list box's own WinForms list.
namespace DevExpress.XtraEditors.Controls
{
    public class ImageListBoxItemCollection : System.Windows.Forms.ListBox.ObjectCollection
    {
        private readonly System.Windows.Forms.ListBox owner;

        public ImageListBoxItemCollection(ImageListBoxControl owner) : base(owner) { this.owner = owner; }

        private System.Windows.Forms.ListBox.ObjectCollection List { get { return owner.Items; } }

        /// <summary>Adds an item of the value, showing the image at that index; returns its index.</summary>
        public int Add(object value, int imageIndex) { return List.Add(new ImageListBoxItem(value, imageIndex)); }

        public new int Add(object item) { return List.Add(item); }
        public new void AddRange(object[] items) { List.AddRange(items); }
        public new void Insert(int index, object item) { List.Insert(index, item); }
        public new void Remove(object value) { List.Remove(value); }
        public new void RemoveAt(int index) { List.RemoveAt(index); }
        public new void Clear() { List.Clear(); }
        public new int Count { get { return List.Count; } }
        public new bool Contains(object value) { return List.Contains(value); }
        public new int IndexOf(object value) { return List.IndexOf(value); }
        public new object this[int index] { get { return List[index]; } set { List[index] = value; } }
        public new void CopyTo(object[] destination, int arrayIndex) { List.CopyTo(destination, arrayIndex); }
        public new System.Collections.IEnumerator GetEnumerator() { return List.GetEnumerator(); }
    }
}
