// Stands in for DevExpress.Utils.Drawing.HeaderObjectInfoArgs (outside code that can't be had): the caption of a
// header cell being drawn and where it goes.
namespace DevExpress.Utils.Drawing
{
    public class HeaderObjectInfoArgs
    {
        public string Caption { get; set; }
        public System.Drawing.Rectangle CaptionRect { get; set; }
    }
}
