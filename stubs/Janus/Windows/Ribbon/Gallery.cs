// Stands in for Janus.Windows.Ribbon.Gallery: a command that shows a list of gallery items.
using System.ComponentModel;

namespace Janus.Windows.Ribbon
{
    [Designer("Janus.Windows.Ribbon.Design.GalleryDesigner, Janus.Windows.Ribbon.Design")]
    public class Gallery : CommandBase
    {
        private readonly RibbonItemCollection<GalleryItem> galleryItems;

        public Gallery()
        {
            galleryItems = new RibbonItemCollection<GalleryItem>(this);
        }

        public RibbonItemCollection<GalleryItem> GalleryItems
        {
            get { return galleryItems; }
        }

        public override object Clone()
        {
            Gallery clone = (Gallery)base.Clone();
            foreach (GalleryItem item in galleryItems)
                clone.GalleryItems.Add(new GalleryItem { Text = item.Text });
            return clone;
        }
    }
}
