// Stands in for DevExpress.Utils.ImageCollection (outside code that can't be had): a list of images,
// a component of its form's container.
namespace DevExpress.Utils
{
    public class ImageCollection : System.ComponentModel.Component, System.ComponentModel.ISupportInitialize
    {
        public ImageCollection() { }

        public ImageCollection(System.ComponentModel.IContainer container)
        {
            container?.Add(this);
        }

        public ImageCollectionImages Images { get; } = new ImageCollectionImages();

        /// <summary>The images as stored in the form's resources (Nothing where the resource holds none).</summary>
        public ImageCollectionStreamer ImageStream { get; set; }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
