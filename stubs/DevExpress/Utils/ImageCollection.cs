// Stands in for DevExpress.Utils.ImageCollection (outside code that can't be had): a list of images.
namespace DevExpress.Utils
{
    public class ImageCollection : System.ComponentModel.Component
    {
        public System.Collections.Generic.List<System.Drawing.Image> Images { get; } = new System.Collections.Generic.List<System.Drawing.Image>();
    }
}
