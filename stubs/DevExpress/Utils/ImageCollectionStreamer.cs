// Stands in for DevExpress.Utils.ImageCollectionStreamer (outside code that can't be had): the images of a collection as stored in a form resource
namespace DevExpress.Utils
{
    public class ImageCollectionStreamer
    {
    }
}
