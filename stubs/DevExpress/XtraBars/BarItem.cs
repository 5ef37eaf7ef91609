// Stands in for DevExpress.XtraBars.BarItem (outside code that can't be had): the base of the bar and ribbon items; it keeps what the code sets and raises ItemClick on PerformClick.
namespace DevExpress.XtraBars
{
    public class BarItem : System.ComponentModel.Component
    {
        private BarItemImageOptions imageOptions;

        public event System.EventHandler<ItemClickEventArgs> ItemClick;

        public string Caption { get; set; }
        private bool enabled = true;

        /// <summary>Whether the item takes clicks; a change is shown at once by the buttons drawn for it (EnabledChanged).</summary>
        public bool Enabled
        {
            get { return enabled; }
            set { if (enabled == value) return; enabled = value; EnabledChanged?.Invoke(this, System.EventArgs.Empty); }
        }

        internal event System.EventHandler EnabledChanged;
        public string Name { get; set; }
        public int Id { get; set; }
        public int LargeWidth { get; set; }
        public bool CausesValidation { get; set; }
        public BarItemVisibility Visibility { get; set; } = BarItemVisibility.Always;
        public BarShortcut ItemShortcut { get; set; }
        public object Tag { get; set; }

        /// <summary>The item's small and large images, as set.</summary>
        public BarItemImageOptions ImageOptions { get { return imageOptions ?? (imageOptions = new BarItemImageOptions()); } }

        /// <summary>The item's small and large images (older names of ImageOptions.Image and LargeImage).</summary>
        public System.Drawing.Image Glyph { get { return ImageOptions.Image; } set { ImageOptions.Image = value; } }
        public System.Drawing.Image LargeGlyph { get { return ImageOptions.LargeImage; } set { ImageOptions.LargeImage = value; } }

        /// <summary>The item's image in its manager's image list (the older name of ImageOptions.ImageIndex).</summary>
        public int ImageIndex { get { return ImageOptions.ImageIndex; } set { ImageOptions.ImageIndex = value; } }

        /// <summary>Raises ItemClick as a click on the item does (nothing while disabled).</summary>
        public void PerformClick()
        {
            if (!Enabled) return;
            ItemClick?.Invoke(this, new ItemClickEventArgs(this));
        }

        /// <summary>The item's tool tip, as set.</summary>
        public DevExpress.Utils.SuperToolTip SuperTip { get; set; }
        public string Description { get; set; }
        public string Hint { get; set; }
        public DevExpress.XtraBars.Ribbon.RibbonItemStyles RibbonStyle { get; set; }
        public BarItemLinkAlignment Alignment { get; set; }
    }
}
