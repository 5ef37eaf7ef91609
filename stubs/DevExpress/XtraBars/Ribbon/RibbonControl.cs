// Stands in for DevExpress.XtraBars.Ribbon.RibbonControl (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonControl : System.Windows.Forms.Control, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        private readonly System.Windows.Forms.FlowLayoutPanel strip = new System.Windows.Forms.FlowLayoutPanel();
        private readonly System.Windows.Forms.FlowLayoutPanel tabs = new System.Windows.Forms.FlowLayoutPanel { Dock = System.Windows.Forms.DockStyle.Top, Height = 30, WrapContents = false };

        public RibbonControl()
        {
            Dock = System.Windows.Forms.DockStyle.Top;
            strip.Dock = System.Windows.Forms.DockStyle.Fill;
            strip.WrapContents = false;
            strip.AutoScroll = true;
            Controls.Add(strip);
            Controls.Add(tabs);
            ExpandCollapseItem = new RibbonExpandCollapseItem();
            SearchEditItem = new RibbonSearchEditItem();
        }

        public RibbonBarItems Items { get; } = new RibbonBarItems();
        public RibbonPageCollection Pages { get; } = new RibbonPageCollection();
        public RibbonQuickAccessToolbar Toolbar { get; } = new RibbonQuickAccessToolbar();
        public RibbonExpandCollapseItem ExpandCollapseItem { get; }

        /// <summary>The mini toolbars of the ribbon, as added.</summary>
        public System.Collections.Generic.List<RibbonMiniToolbar> MiniToolbars { get; } = new System.Collections.Generic.List<RibbonMiniToolbar>();

        public RibbonOptionsPageCategories OptionsPageCategories { get; } = new RibbonOptionsPageCategories();
        public RibbonSearchEditItem SearchEditItem { get; }

        /// <summary>The look-and-feel controller the ribbon takes its style from, as set.</summary>
        public DevExpress.XtraBars.BarAndDockingController Controller { get; set; }
        public int MaxItemId { get; set; }
        public bool AllowMdiChildButtons { get; set; } = true;
        public bool AllowMinimizeRibbon { get; set; } = true;
        public bool ShowQatLocationSelector { get; set; } = true;
        public bool ShowToolbarCustomizeItem { get; set; } = true;
        public DevExpress.Utils.DefaultBoolean DrawGroupCaptions { get; set; } = DevExpress.Utils.DefaultBoolean.Default;
        public DevExpress.Utils.DefaultBoolean ShowApplicationButton { get; set; } = DevExpress.Utils.DefaultBoolean.Default;
        public DevExpress.Utils.DefaultBoolean ShowDisplayOptionsMenuButton { get; set; } = DevExpress.Utils.DefaultBoolean.Default;
        public DevExpress.Utils.DefaultBoolean ShowExpandCollapseButton { get; set; } = DevExpress.Utils.DefaultBoolean.Default;
        public DevExpress.Utils.DefaultBoolean ShowMoreCommandsButton { get; set; } = DevExpress.Utils.DefaultBoolean.Default;
        public ShowPageHeadersMode ShowPageHeadersMode { get; set; }
        public RibbonQuickAccessToolbarLocation ToolbarLocation { get; set; }
        public RibbonControlStyle RibbonStyle { get; set; }
        public bool ShowItemCaptionsInPageHeader { get; set; }
        public DevExpress.Utils.DefaultBoolean ShowPageHeadersInFormCaption { get; set; } = DevExpress.Utils.DefaultBoolean.Default;
        public DevExpress.Utils.DefaultBoolean TransparentEditorsMode { get; set; } = DevExpress.Utils.DefaultBoolean.Default;
        /// <summary>The control or application menu shown below the application button when it is pressed.</summary>
        public object ApplicationButtonDropDownControl { get; set; }

        /// <summary>Lays out a tab per visible page (a click selects the page) and the selected page (else the first
        /// visible one): one button per visible item of its visible groups, enabled as the item is (also when that
        /// changes later); a button click raises the item's ItemClick.</summary>
        public void RefreshItems()
        {
            // the buttons are disposed, so that they stop following their items' Enabled
            foreach (System.Windows.Forms.Control old in new System.Collections.ArrayList(strip.Controls)) old.Dispose();
            tabs.Controls.Clear();
            RibbonPage shown = selectedPage != null && selectedPage.Visible && Pages.Contains(selectedPage) ? selectedPage : Pages.Find(p => p.Visible);
            foreach (RibbonPage page in Pages)
            {
                if (!page.Visible) continue;
                RibbonPage tabPage = page;
                var tab = new System.Windows.Forms.RadioButton { Text = page.Text, Appearance = System.Windows.Forms.Appearance.Button, AutoSize = true, MinimumSize = new System.Drawing.Size(0, 24), Checked = page == shown, Tag = page };
                tab.Click += (sender, e) => { SelectedPage = tabPage; RefreshItems(); };
                tabs.Controls.Add(tab);
            }
            foreach (RibbonPage page in Pages)
            {
                if (page != shown) continue;
                foreach (RibbonPageGroup group in page.Groups)
                {
                    if (!group.Visible) continue;
                    foreach (DevExpress.XtraBars.BarItemLink link in group.ItemLinks)
                    {
                        DevExpress.XtraBars.BarItem item = link.Item;
                        if (item == null || item.Visibility == DevExpress.XtraBars.BarItemVisibility.Never) continue;
                        var button = new System.Windows.Forms.Button
                        {
                            Text = item.Caption,
                            Image = item.ImageOptions.Image,
                            Enabled = item.Enabled,
                            AutoSize = true,
                            Tag = item
                        };
                        button.Click += (sender, e) => item.PerformClick();
                        System.EventHandler follow = (sender, e) => button.Enabled = item.Enabled;
                        item.EnabledChanged += follow;
                        button.Disposed += (sender, e) => item.EnabledChanged -= follow;
                        strip.Controls.Add(button);
                    }
                }
                break;
            }
        }

        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            RefreshItems();
        }

        private DevExpress.XtraBars.BarItemImageOptions applicationButtonImageOptions;
        private RibbonPage selectedPage;

        public DevExpress.XtraBars.BarItemImageOptions ApplicationButtonImageOptions { get { return applicationButtonImageOptions ?? (applicationButtonImageOptions = new DevExpress.XtraBars.BarItemImageOptions()); } }
        public string ApplicationButtonText { get; set; }
        public string ApplicationCaption { get; set; }
        public DevExpress.Utils.SuperToolTip ApplicationButtonSuperTip { get; set; }

        /// <summary>The application button's image (the older name of ApplicationButtonImageOptions.Image).</summary>
        public System.Drawing.Image ApplicationIcon { get { return ApplicationButtonImageOptions.Image; } set { ApplicationButtonImageOptions.Image = value; } }
        public bool TransparentEditors { get; set; }

        /// <summary>The editor settings the ribbon's edit items use.</summary>
        public System.Collections.Generic.List<DevExpress.XtraEditors.Repository.RepositoryItem> RepositoryItems { get; } = new System.Collections.Generic.List<DevExpress.XtraEditors.Repository.RepositoryItem>();
        public RibbonStatusBar StatusBar { get; set; }

        public event System.EventHandler<RibbonPageChangingEventArgs> SelectedPageChanging;

        /// <summary>The page shown; setting it raises SelectedPageChanging first, whose handler may cancel.</summary>
        public RibbonPage SelectedPage
        {
            get { return selectedPage; }
            set
            {
                if (value == selectedPage) return;
                var e = new RibbonPageChangingEventArgs { Page = value };
                SelectedPageChanging?.Invoke(this, e);
                if (!e.Cancel) selectedPage = value;
            }
        }
    }
}
