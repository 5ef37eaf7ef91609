// Stands in for DevExpress.XtraTab.XtraTabControl (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraTab
{
    public class XtraTabControl : System.Windows.Forms.TabControl, System.ComponentModel.ISupportInitialize
    {
        public event System.EventHandler<DevExpress.XtraTab.TabPageChangingEventArgs> SelectedPageChanging;

        private XtraTabPageCollection pages;
        private readonly DevExpress.LookAndFeel.UserLookAndFeel lookAndFeel = new DevExpress.LookAndFeel.UserLookAndFeel();
        private TabHeaderLocation headerLocation = TabHeaderLocation.Top;
        private DevExpress.Utils.DefaultBoolean showTabHeader = DevExpress.Utils.DefaultBoolean.Default;
        private System.Drawing.Size shownItemSize;
        private System.Windows.Forms.TabSizeMode shownSizeMode;

        /// <summary>Raised after another page is shown.</summary>
        public event TabPageChangedEventHandler SelectedPageChanged;

        protected override void OnSelectedIndexChanged(System.EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (SelectedPageChanged != null) SelectedPageChanged(this, new TabPageChangedEventArgs(null, SelectedTab as XtraTabPage));
        }

        /// <summary>The designer's initialization: the layout waits until EndInit.</summary>
        public void BeginInit()
        {
            SuspendLayout();
        }

        public void EndInit()
        {
            ResumeLayout();
        }

        /// <summary>The index of the page shown.</summary>
        public int SelectedTabPageIndex { get { return SelectedIndex; } set { SelectedIndex = value; } }

        /// <summary>The painter's name (kept).</summary>
        public string PaintStyleName { get; set; }

        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get { return lookAndFeel; } }

        private readonly DevExpress.Utils.AppearanceObject appearance = new DevExpress.Utils.AppearanceObject();

        /// <summary>The control's appearance (DevExpress'; the tab control's own Appearance is its header style).</summary>
        public new DevExpress.Utils.AppearanceObject Appearance { get { return appearance; } }

        /// <summary>The images the page headers show (an ImageList; the tab control's ImageList).</summary>
        public object Images
        {
            get { return ImageList; }
            set { ImageList = value as System.Windows.Forms.ImageList; }
        }

        public DevExpress.Utils.DefaultBoolean HeaderAutoFill { get; set; }

        private TabOrientation headerOrientation = TabOrientation.Default;

        /// <summary>Horizontal on the left or right: the headers are drawn short and level, each as wide as the widest page's image and text.</summary>
        public TabOrientation HeaderOrientation
        {
            get { return headerOrientation; }
            set { headerOrientation = value; SizeSideHeaders(); }
        }

        private bool LevelSideHeaders
        {
            get { return headerOrientation == TabOrientation.Horizontal && (Alignment == System.Windows.Forms.TabAlignment.Left || Alignment == System.Windows.Forms.TabAlignment.Right); }
        }

        /// <summary>Level side headers: fixed-size, drawn here; ItemSize's width runs along the side, its height across it.</summary>
        private void SizeSideHeaders()
        {
            if (!LevelSideHeaders || showTabHeader == DevExpress.Utils.DefaultBoolean.False) return;
            int image = ImageList == null ? 0 : ImageList.ImageSize.Width + 4;
            int across = 0;
            foreach (System.Windows.Forms.TabPage page in base.TabPages)
                across = System.Math.Max(across, System.Windows.Forms.TextRenderer.MeasureText(page.Text, Font).Width);
            int along = System.Math.Max(Font.Height, ImageList == null ? 0 : ImageList.ImageSize.Height) + 8;
            DrawMode = System.Windows.Forms.TabDrawMode.OwnerDrawFixed;
            SizeMode = System.Windows.Forms.TabSizeMode.Fixed;
            ItemSize = new System.Drawing.Size(along, across + image + 12);
        }

        /// <summary>A page's text (the designer sets it after adding the page) sizes the level side headers again.</summary>
        protected override void OnControlAdded(System.Windows.Forms.ControlEventArgs e)
        {
            base.OnControlAdded(e);
            e.Control.TextChanged += delegate { SizeSideHeaders(); };
            SizeSideHeaders();
        }

        protected override void OnDrawItem(System.Windows.Forms.DrawItemEventArgs e)
        {
            base.OnDrawItem(e);
            if (!LevelSideHeaders || e.Index < 0 || e.Index >= base.TabPages.Count) return;
            System.Windows.Forms.TabPage page = base.TabPages[e.Index];
            System.Drawing.Rectangle r = e.Bounds;
            int x = r.Left + 6;
            if (ImageList != null && page.ImageIndex >= 0 && page.ImageIndex < ImageList.Images.Count)
            {
                ImageList.Draw(e.Graphics, x, r.Top + (r.Height - ImageList.ImageSize.Height) / 2, page.ImageIndex);
                x += ImageList.ImageSize.Width + 4;
            }
            System.Windows.Forms.TextRenderer.DrawText(e.Graphics, page.Text, Font, new System.Drawing.Rectangle(x, r.Top, r.Right - x, r.Height), ForeColor,
                System.Windows.Forms.TextFormatFlags.VerticalCenter | System.Windows.Forms.TextFormatFlags.Left | System.Windows.Forms.TextFormatFlags.SingleLine);
        }

        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }

        public DevExpress.XtraEditors.Controls.BorderStyles BorderStylePage { get; set; }

        /// <summary>The side the headers are on (the tab control's Alignment).</summary>
        public TabHeaderLocation HeaderLocation
        {
            get { return headerLocation; }
            set
            {
                headerLocation = value;
                switch (value)
                {
                    case TabHeaderLocation.Bottom: Alignment = System.Windows.Forms.TabAlignment.Bottom; break;
                    case TabHeaderLocation.Left: Alignment = System.Windows.Forms.TabAlignment.Left; break;
                    case TabHeaderLocation.Right: Alignment = System.Windows.Forms.TabAlignment.Right; break;
                    default: Alignment = System.Windows.Forms.TabAlignment.Top; break;
                }
                SizeSideHeaders();
            }
        }

        /// <summary>False hides the page headers (they shrink to nothing); True or Default shows them.</summary>
        public DevExpress.Utils.DefaultBoolean ShowTabHeader
        {
            get { return showTabHeader; }
            set
            {
                bool hide = value == DevExpress.Utils.DefaultBoolean.False;
                bool hidden = showTabHeader == DevExpress.Utils.DefaultBoolean.False;
                showTabHeader = value;
                if (hide && !hidden)
                {
                    shownItemSize = ItemSize;
                    shownSizeMode = SizeMode;
                    SizeMode = System.Windows.Forms.TabSizeMode.Fixed;
                    ItemSize = new System.Drawing.Size(0, 1);
                }
                else if (!hide && hidden)
                {
                    SizeMode = shownSizeMode;
                    ItemSize = shownItemSize;
                }
            }
        }

        /// <summary>The control's pages (made by CreateTabCollection on first use).</summary>
        public new XtraTabPageCollection TabPages { get { return pages ?? (pages = CreateTabCollection()); } }

        /// <summary>The collection TabPages is; a derived control may return its own kind.</summary>
        protected virtual XtraTabPageCollection CreateTabCollection() { return new XtraTabPageCollection(this); }


        /// <summary>The page shown.</summary>
        public XtraTabPage SelectedTabPage
        {
            get { return SelectedTab as XtraTabPage; }
            set { SelectedTab = value; }
        }

        /// <summary>Tells SelectedPageChanging before another page is shown; a handler may cancel.</summary>
        protected override void OnSelecting(System.Windows.Forms.TabControlCancelEventArgs e)
        {
            if (SelectedPageChanging != null)
            {
                TabPageChangingEventArgs args = new TabPageChangingEventArgs(SelectedTab as XtraTabPage, e.TabPage as XtraTabPage);
                SelectedPageChanging(this, args);
                if (args.Cancel) e.Cancel = true;
            }
            base.OnSelecting(e);
        }
    }
}
