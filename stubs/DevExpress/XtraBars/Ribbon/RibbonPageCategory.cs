// Stands in for DevExpress.XtraBars.Ribbon.RibbonPageCategory (outside code that can't be had): a ribbon page category that keeps its text.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPageCategory
    {
        public string Text { get; set; }
        public string Name { get; set; }
    }
}
