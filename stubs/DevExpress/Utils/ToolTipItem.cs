// Stands in for DevExpress.Utils.ToolTipItem (outside code that can't be had): a text line of a tool tip
namespace DevExpress.Utils
{
    public class ToolTipItem
    {
        private AppearanceObject appearance;
        private ToolTipItemImageOptions imageOptions;

        public string Text { get; set; }
        public int LeftIndent { get; set; }
        public AppearanceObject Appearance { get { return appearance ?? (appearance = new AppearanceObject()); } }
        /// <summary>The item's image (the older name of ImageOptions.Image).</summary>
        public System.Drawing.Image Image { get { return ImageOptions.Image; } set { ImageOptions.Image = value; } }
        public ToolTipItemImageOptions ImageOptions { get { return imageOptions ?? (imageOptions = new ToolTipItemImageOptions()); } }
    }
}
