// Stands in for the page-category options of DevExpress.XtraBars.Ribbon.RibbonControl (outside code that
// can't be had): whether the category captions show, as set.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonOptionsPageCategories
    {
        public bool ShowCaptions { get; set; } = true;
    }
}
