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
        public ToolTipItemImageOptions ImageOptions { get { return imageOptions ?? (imageOptions = new ToolTipItemImageOptions()); } }
    }
}
