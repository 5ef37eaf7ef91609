// Stands in for DevExpress.XtraEditors.Controls.ImageComboBoxItem (outside code that can't be had): an entry of an
// image combo box: the text shown, the value it stands for and the index of its image.
namespace DevExpress.XtraEditors.Controls
{
    public class ImageComboBoxItem
    {
        public ImageComboBoxItem() : this(string.Empty, null, -1) { }

        public ImageComboBoxItem(string description, object value, int imageIndex)
        {
            Description = description;
            Value = value;
            ImageIndex = imageIndex;
        }

        public ImageComboBoxItem(object value) : this(value == null ? string.Empty : value.ToString(), value, -1) { }

        public string Description { get; set; }
        public object Value { get; set; }
        public int ImageIndex { get; set; }

        public override string ToString() { return Description; }
    }
}
