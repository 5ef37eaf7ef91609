// Stands in for the image list of DevExpress.Utils.ImageCollection (outside code that can't be had): the
// images, each with a key name.
namespace DevExpress.Utils
{
    public class ImageCollectionImages : System.Collections.Generic.List<System.Drawing.Image>
    {
        private readonly System.Collections.Generic.Dictionary<int, string> keys = new System.Collections.Generic.Dictionary<int, string>();

        /// <summary>Names the image at the index. An image the form's resources don't hold (the originals are
        /// missing) is a blank placeholder.</summary>
        public void SetKeyName(int index, string name)
        {
            while (Count <= index) Add(new System.Drawing.Bitmap(16, 16));
            keys[index] = name;
        }
    }
}
