// Stands in for DevExpress.XtraRichEdit.UI.RichEditBarController (outside code that can't be had): joins the
// bars' rich-edit command items to the control they act on.
namespace DevExpress.XtraRichEdit.UI
{
    public class RichEditBarController : System.ComponentModel.Component, System.ComponentModel.ISupportInitialize
    {
        public RichEditBarController() { }

        /// <summary>A controller the form's components container holds.</summary>
        public RichEditBarController(System.ComponentModel.IContainer container) { if (container != null) container.Add(this); }

        public RichEditControl Control { get; set; }

        /// <summary>The command items the controller joins to the control.</summary>
        public System.Collections.Generic.List<DevExpress.XtraBars.BarItem> BarItems { get; } = new System.Collections.Generic.List<DevExpress.XtraBars.BarItem>();

        /// <summary>The designer brackets its settings with these (nothing to defer here).</summary>
        public void BeginInit() { }
        public void EndInit() { }
    }
}
