// Stands in for DevExpress.XtraBars.Ribbon.ApplicationMenu (outside code that can't be had): the ribbon's application menu.
namespace DevExpress.XtraBars.Ribbon
{
    public class ApplicationMenu : System.ComponentModel.Component, System.ComponentModel.ISupportInitialize
    {
        public ApplicationMenu() { }

        public ApplicationMenu(System.ComponentModel.IContainer container) { if (container != null) container.Add(this); }

        public string Name { get; set; }
        public RibbonControl Ribbon { get; set; }
        public bool ShowRightPane { get; set; }

        /// <summary>The items the menu shows, in order.</summary>
        public DevExpress.XtraBars.BarItemLinkCollection ItemLinks { get; } = new DevExpress.XtraBars.BarItemLinkCollection();

        /// <summary>The designer brackets its settings with these (nothing to defer here).</summary>
        public void BeginInit() { }
        public void EndInit() { }
    }
}
