// Stands in for DevExpress.XtraBars.RibbonGalleryBarItem (outside code that can't be had): a gallery on a ribbon.
namespace DevExpress.XtraBars
{
    public class RibbonGalleryBarItem : BarButtonItem
    {
    }
}
