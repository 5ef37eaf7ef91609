// Stands in for DevExpress.XtraEditors.Controls.ImageListBoxItem: an entry of an ImageListBoxControl,
// its value and the index of its image in the list's ImageList.
namespace DevExpress.XtraEditors.Controls
{
    public class ImageListBoxItem : ListBoxItem
    {
        public ImageListBoxItem() : this(null, -1) { }

        public ImageListBoxItem(object value) : this(value, -1) { }

        public ImageListBoxItem(object value, int imageIndex)
        {
            Value = value;
            ImageIndex = imageIndex;
        }

        /// <summary>An entry with its value, shown text, image options and tag.</summary>
        public ImageListBoxItem(object value, string description, ImageListBoxItemImageOptions imageOptions, object tag)
            : this(value, -1)
        {
            Description = description;
            ImageOptions = imageOptions ?? new ImageListBoxItemImageOptions();
            Tag = tag;
        }

        public ImageListBoxItemImageOptions ImageOptions { get; set; } = new ImageListBoxItemImageOptions();

        public object Tag { get; set; }

        public int ImageIndex { get; set; }

        public string Description { get; set; }

        /// <summary>The text shown: the description, else the value.</summary>
        public override string ToString()
        {
            return Description ?? (Value == null ? string.Empty : Value.ToString());
        }
    }
}
