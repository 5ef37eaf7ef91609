// Stands in for DevExpress.XtraBars.Ribbon.RibbonPageImageOptions (outside code that can't be had): the image a ribbon page header shows, as set
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPageImageOptions
    {
        public System.Drawing.Image Image { get; set; }
        public DevExpress.Utils.HorzAlignment Alignment { get; set; }
    }
}
