// Stands in for DevExpress.XtraBars.BarManager (outside code that can't be had): the bars and pop-up menus of a
// form (the form they belong to, as set).
namespace DevExpress.XtraBars
{
    public class BarManager : System.ComponentModel.Component, System.ComponentModel.ISupportInitialize
    {
        public BarManager() { }

        /// <summary>A manager the form's components container holds.</summary>
        public BarManager(System.ComponentModel.IContainer container) { if (container != null) container.Add(this); }

        /// <summary>The tool bars, items, dock controls and editor settings the manager holds, as added.</summary>
        public System.Collections.Generic.List<Bar> Bars { get; } = new System.Collections.Generic.List<Bar>();
        public System.Collections.Generic.List<BarItem> Items { get; } = new System.Collections.Generic.List<BarItem>();
        public System.Collections.Generic.List<BarDockControl> DockControls { get; } = new System.Collections.Generic.List<BarDockControl>();
        public System.Collections.Generic.List<DevExpress.XtraEditors.Repository.RepositoryItem> RepositoryItems { get; } = new System.Collections.Generic.List<DevExpress.XtraEditors.Repository.RepositoryItem>();

        public int MaxItemId { get; set; }
        public bool AllowCustomization { get; set; } = true;
        public bool AllowItemAnimatedHighlighting { get; set; } = true;
        public bool AllowMoveBarOnToolbar { get; set; } = true;
        public bool AllowQuickCustomization { get; set; } = true;
        public bool AllowShowToolbarsPopup { get; set; } = true;
        public bool ShowFullMenusAfterDelay { get; set; } = true;

        /// <summary>The designer brackets its settings with these (nothing to defer here).</summary>
        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>The form whose bars and menus the manager holds.</summary>
        public System.Windows.Forms.Control Form { get; set; }
    }
}
