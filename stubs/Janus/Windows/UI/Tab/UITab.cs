// Stands in for Janus.Windows.UI.Tab.UITab (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.UI.Tab
{
    public class UITab : System.Windows.Forms.TabControl, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { SuspendLayout(); }
        public void EndInit() { ResumeLayout(); }

        public event System.EventHandler<Janus.Windows.UI.Tab.TabEventArgs> SelectedTabChanged;

        public int FirstTabOffset { get; set; }

        /// <summary>The page shown.</summary>
        public new UITabPage SelectedTab
        {
            get { return base.SelectedTab as UITabPage; }
            set { base.SelectedTab = value; }
        }

        /// <summary>Raises SelectedTabChanged with the tab control's own change.</summary>
        protected override void OnSelectedIndexChanged(System.EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (SelectedTabChanged != null) SelectedTabChanged(this, new TabEventArgs(SelectedTab));
        }

        public Janus.Windows.UI.OfficeColorScheme OfficeColorScheme { get; set; }
        public Janus.Windows.UI.Office2007ColorScheme Office2007ColorScheme { get; set; }
        public System.Drawing.Color Office2007CustomColor { get; set; }
        public System.Drawing.Color OfficeCustomColor { get; set; }
        public PageBorder PageBorder { get; set; }
        public TextOrientation TextOrientation { get; set; }
        public TabVisualStyle VisualStyle { get; set; }

        /// <summary>The size of the tab images (that of the image list's images).</summary>
        public System.Drawing.Size ImageSize
        {
            get { return ImageList == null ? System.Drawing.Size.Empty : ImageList.ImageSize; }
            set { if (ImageList != null) ImageList.ImageSize = value; }
        }

        private System.Windows.Forms.Padding padding;

        /// <summary>The space around the tab texts (Janus keeps a Padding; the tab control takes its left and top).</summary>
        public new System.Windows.Forms.Padding Padding
        {
            get { return padding; }
            set { padding = value; base.Padding = new System.Drawing.Point(value.Left, value.Top); }
        }

        /// <summary>The side the tabs are on.</summary>
        public TabStripAlignment TabStripAlignment
        {
            get { return (TabStripAlignment)Alignment; }
            set { Alignment = (System.Windows.Forms.TabAlignment)value; }
        }

    }
}
