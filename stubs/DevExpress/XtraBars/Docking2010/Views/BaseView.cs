// Stands in for DevExpress.XtraBars.Docking2010.Views.BaseView (outside code that can't be had): a view of a document manager
namespace DevExpress.XtraBars.Docking2010.Views
{
    public class BaseView : System.ComponentModel.Component, System.ComponentModel.ISupportInitialize
    {
        public BaseView() { }

        public BaseView(System.ComponentModel.IContainer container) { if (container != null) container.Add(this); }

        /// <summary>The designer brackets its settings with these (nothing to defer here).</summary>
        public void BeginInit() { }
        public void EndInit() { }
    }
}
