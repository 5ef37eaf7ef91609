// Stands in for DevExpress.XtraReports.UI.XRPictureBox (outside code that can't be had): a report control that shows an image.
namespace DevExpress.XtraReports.UI
{
    public class XRPictureBox : XRControl
    {
        public System.Drawing.Image Image { get; set; }
        public string ImageUrl { get; set; }
        public DevExpress.XtraPrinting.ImageSizeMode Sizing { get; set; }
    }
}
