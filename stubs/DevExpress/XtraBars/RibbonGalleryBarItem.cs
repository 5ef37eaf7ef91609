// Stands in for DevExpress.XtraBars.RibbonGalleryBarItem (outside code that can't be had): a gallery on a ribbon.
namespace DevExpress.XtraBars
{
    public class RibbonGalleryBarItem : BarButtonItem
    {
        private readonly Ribbon.InRibbonGallery gallery = new Ribbon.InRibbonGallery();

        /// <summary>The groups of items the gallery shows.</summary>
        public Ribbon.InRibbonGallery Gallery { get { return gallery; } }

        public event System.EventHandler<Ribbon.GalleryItemClickEventArgs> GalleryItemClick;

        /// <summary>Raises GalleryItemClick as a click on that item of the gallery does (nothing while disabled).</summary>
        public void PerformGalleryItemClick(Ribbon.GalleryItem item)
        {
            if (!Enabled) return;
            GalleryItemClick?.Invoke(this, new Ribbon.GalleryItemClickEventArgs(item));
        }
    }
}
