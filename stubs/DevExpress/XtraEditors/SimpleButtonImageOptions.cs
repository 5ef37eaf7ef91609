// Stands in for DevExpress.XtraEditors.SimpleButtonImageOptions (outside code that can't be had): a button's
// image settings; image, image list, index and place are the button's own.
namespace DevExpress.XtraEditors
{
    public class SimpleButtonImageOptions
    {
        private readonly System.Windows.Forms.ButtonBase owner;
        private ImageLocation location;

        internal SimpleButtonImageOptions(System.Windows.Forms.ButtonBase owner) { this.owner = owner; }

        public System.Drawing.Image Image { get { return owner.Image; } set { owner.Image = value; } }

        public System.Windows.Forms.ImageList ImageList
        {
            get { return owner.ImageList; }
            set { owner.ImageList = value; }
        }

        public int ImageIndex { get { return owner.ImageIndex; } set { owner.ImageIndex = value; } }

        /// <summary>Where the image sits beside the text, as set.</summary>
        public ImageAlignToText ImageToTextAlignment { get; set; }

        public ImageLocation Location
        {
            get { return location; }
            set
            {
                location = value;
                switch (value)
                {
                    case ImageLocation.MiddleLeft: owner.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft; break;
                    case ImageLocation.MiddleRight: owner.ImageAlign = System.Drawing.ContentAlignment.MiddleRight; break;
                    case ImageLocation.TopCenter: owner.ImageAlign = System.Drawing.ContentAlignment.TopCenter; break;
                    case ImageLocation.TopLeft: owner.ImageAlign = System.Drawing.ContentAlignment.TopLeft; break;
                    case ImageLocation.TopRight: owner.ImageAlign = System.Drawing.ContentAlignment.TopRight; break;
                    case ImageLocation.BottomCenter: owner.ImageAlign = System.Drawing.ContentAlignment.BottomCenter; break;
                    case ImageLocation.BottomLeft: owner.ImageAlign = System.Drawing.ContentAlignment.BottomLeft; break;
                    case ImageLocation.BottomRight: owner.ImageAlign = System.Drawing.ContentAlignment.BottomRight; break;
                    default: owner.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter; break;
                }
            }
        }
    }
}
