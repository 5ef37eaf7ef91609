// Stands in for DevExpress.XtraBars.PopupMenuBase (outside code that can't be had): the base of the bar and ribbon pop-up menus
namespace DevExpress.XtraBars
{
    public class PopupMenuBase : System.ComponentModel.Component, System.ComponentModel.ISupportInitialize
    {
        public string Name { get; set; }

        /// <summary>The ribbon whose items the menu shows, as set.</summary>
        public DevExpress.XtraBars.Ribbon.RibbonControl Ribbon { get; set; }

        /// <summary>The designer brackets its settings with these (nothing to defer here).</summary>
        public void BeginInit() { }
        public void EndInit() { }
    }
}
