// Stands in for DevExpress.XtraBars.Ribbon.RibbonPageGroup (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonPageGroup
    {
        private DevExpress.XtraBars.BarItemImageOptions imageOptions;

        public string Name { get; set; }
        public string Text { get; set; }
        public bool Visible { get; set; } = true;
        public RibbonPageGroupAlignment Alignment { get; set; }
        public DevExpress.Utils.DefaultBoolean CaptionButtonVisible { get; set; } = DevExpress.Utils.DefaultBoolean.Default;

        /// <summary>Whether the group shows its caption button (the older name of CaptionButtonVisible).</summary>
        public bool ShowCaptionButton { get { return CaptionButtonVisible != DevExpress.Utils.DefaultBoolean.False; } set { CaptionButtonVisible = value ? DevExpress.Utils.DefaultBoolean.True : DevExpress.Utils.DefaultBoolean.False; } }

        /// <summary>The items the group shows, in order.</summary>
        public RibbonPageGroupItemLinkCollection ItemLinks { get; } = new RibbonPageGroupItemLinkCollection();

        /// <summary>The group's image (the older name of ImageOptions.Image).</summary>
        public System.Drawing.Image Glyph { get { return ImageOptions.Image; } set { ImageOptions.Image = value; } }

        public DevExpress.XtraBars.BarItemImageOptions ImageOptions { get { return imageOptions ?? (imageOptions = new DevExpress.XtraBars.BarItemImageOptions()); } }
    }
}
