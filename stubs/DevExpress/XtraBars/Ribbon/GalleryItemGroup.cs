// Stands in for DevExpress.XtraBars.Ribbon.GalleryItemGroup (outside code that can't be had): a captioned group of gallery items.
namespace DevExpress.XtraBars.Ribbon
{
    public class GalleryItemGroup
    {
        public string Caption { get; set; }

        public System.Collections.Generic.List<GalleryItem> Items { get; } = new System.Collections.Generic.List<GalleryItem>();
    }
}
