// Stands in for DevExpress.XtraTabbedMdi.XtraTabbedMdiManager (outside code that can't be had): shows a form's MDI children as tabs; keeps its MDI parent as set.
namespace DevExpress.XtraTabbedMdi
{
    public class XtraTabbedMdiManager : System.ComponentModel.Component, System.ComponentModel.ISupportInitialize
    {
        public XtraTabbedMdiManager() { }

        /// <summary>Made by a designer: joins the form's components (disposed with them).</summary>
        public XtraTabbedMdiManager(System.ComponentModel.IContainer container) { if (container != null) container.Add(this); }

        /// <summary>The form whose MDI children the manager shows.</summary>
        public System.Windows.Forms.Form MdiParent { get; set; }

        /// <summary>The designer brackets its settings with these (nothing to defer here).</summary>
        public void BeginInit() { }
        public void EndInit() { }
    }
}
