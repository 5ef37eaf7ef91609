// Stands in for DevExpress.XtraRichEdit.UI.GalleryChangeTableStyleItem (outside code that can't be had): a command item of the rich-edit control's bars, the gallery of table styles.
namespace DevExpress.XtraRichEdit.UI
{
    public class GalleryChangeTableStyleItem : DevExpress.XtraBars.RibbonGalleryBarItem
    {
        /// <summary>The gallery item chosen, as set.</summary>
        public DevExpress.XtraBars.Ribbon.GalleryItem CurrentItem { get; set; }

        /// <summary>The links of the gallery's menu (new, modify, delete a style), as set.</summary>
        public DevExpress.XtraBars.BarItemLink NewItemLink { get; set; }
        public DevExpress.XtraBars.BarItemLink ModifyItemLink { get; set; }
        public DevExpress.XtraBars.BarItemLink DeleteItemLink { get; set; }

        /// <summary>The drop-down the gallery opens, as set.</summary>
        public DevExpress.XtraBars.Ribbon.GalleryDropDown PopupGallery { get; set; }
    }
}
