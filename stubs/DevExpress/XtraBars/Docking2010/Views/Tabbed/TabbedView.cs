// Stands in for DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView (outside code that can't be had): the tabbed view of a document manager.
namespace DevExpress.XtraBars.Docking2010.Views.Tabbed
{
    public class TabbedView : DevExpress.XtraBars.Docking2010.Views.BaseView
    {
        public TabbedView() { }

        public TabbedView(System.ComponentModel.IContainer container) : base(container) { }

        public DevExpress.XtraBars.Docking2010.Views.DockingViewStyle Style { get; set; }
    }
}
