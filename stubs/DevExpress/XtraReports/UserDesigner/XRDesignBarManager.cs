// Stands in for DevExpress.XtraReports.UserDesigner.XRDesignBarManager (outside code that can't be had): the report designer's bar manager (menus, tool bars, font and zoom boxes), keeping what the designer sets.
namespace DevExpress.XtraReports.UserDesigner
{
    public class XRDesignBarManager : DevExpress.XtraBars.BarManager
    {
        public XRDesignBarManager() { }

        public XRDesignBarManager(System.ComponentModel.IContainer container) : base(container) { }

        /// <summary>The design panel whose commands the bars give.</summary>
        public XRDesignPanel XRDesignPanel { get; set; }
        public XRDesignDockManager DockManager { get; set; }

        /// <summary>The bars that hold the tool box's tools.</summary>
        public System.Collections.Generic.List<BarInfo> BarInfos { get; } = new System.Collections.Generic.List<BarInfo>();

        public DevExpress.XtraBars.Bar MainMenu { get; set; }
        public DevExpress.XtraBars.Bar Toolbar { get; set; }
        public DevExpress.XtraBars.Bar FormattingToolbar { get; set; }
        public DevExpress.XtraBars.Bar LayoutToolbar { get; set; }
        public DevExpress.XtraBars.Bar StatusBar { get; set; }
        public DevExpress.XtraBars.BarStaticItem HintStaticItem { get; set; }
        public RecentlyUsedItemsComboBox FontNameBox { get; set; }
        public DevExpress.XtraBars.BarEditItem FontNameEdit { get; set; }
        public DesignRepositoryItemComboBox FontSizeBox { get; set; }
        public DevExpress.XtraBars.BarEditItem FontSizeEdit { get; set; }
        public XRZoomBarEditItem ZoomItem { get; set; }
        public DevExpress.Utils.ImageCollectionStreamer ImageStream { get; set; }
        public bool TransparentEditors { get; set; }

        /// <summary>The names of the parts the manager refreshes, as set.</summary>
        public System.Collections.Generic.List<string> Updates { get; } = new System.Collections.Generic.List<string>();
    }
}
