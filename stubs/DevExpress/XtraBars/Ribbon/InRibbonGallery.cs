// Stands in for DevExpress.XtraBars.Ribbon.InRibbonGallery (outside code that can't be had): the gallery a ribbon gallery item shows.
namespace DevExpress.XtraBars.Ribbon
{
    public class InRibbonGallery
    {
        public System.Collections.Generic.List<GalleryItemGroup> Groups { get; } = new System.Collections.Generic.List<GalleryItemGroup>();

        /// <summary>How many items a row shows and the size of their images, as set.</summary>
        public int ColumnCount { get; set; }
        public System.Drawing.Size ImageSize { get; set; }
    }
}
