// Stands in for DevExpress.XtraGrid.Blending.XtraGridBlending (outside code that can't be had): a component of a form's grid (the stand-in blends nothing).
namespace DevExpress.XtraGrid.Blending
{
    public class XtraGridBlending : System.ComponentModel.Component
    {
        public XtraGridBlending() { }

        /// <summary>Made by a designer: joins the form's components (disposed with them).</summary>
        public XtraGridBlending(System.ComponentModel.IContainer container) { if (container != null) container.Add(this); }
    }
}
