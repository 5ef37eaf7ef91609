// Stands in for DevExpress.Utils.ToolTipItemImageOptions (outside code that can't be had): the image of a tool-tip item, as set
namespace DevExpress.Utils
{
    public class ToolTipItemImageOptions
    {
        public System.Drawing.Image Image { get; set; }
    }
}
