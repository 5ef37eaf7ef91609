// Stands in for DevExpress.XtraBars.Ribbon.GalleryItem (outside code that can't be had): one item of a ribbon gallery.
namespace DevExpress.XtraBars.Ribbon
{
    public class GalleryItem
    {
        public string Caption { get; set; }

        /// <summary>The value the item stands for, as set.</summary>
        public object Value { get; set; }

        /// <summary>True while the item is the gallery's checked one.</summary>
        public bool Checked { get; set; }
    }
}
