// Stands in for DevExpress.XtraBars.Ribbon.RibbonMiniToolbar (outside code that can't be had): the mini toolbar component the forms declare.
namespace DevExpress.XtraBars.Ribbon
{
    public class RibbonMiniToolbar : System.ComponentModel.Component
    {
        public RibbonMiniToolbar() { }

        /// <summary>A toolbar the form's components container holds.</summary>
        public RibbonMiniToolbar(System.ComponentModel.IContainer container) { if (container != null) container.Add(this); }

        /// <summary>The control the toolbar shows over, as set.</summary>
        public System.Windows.Forms.Control ParentControl { get; set; }
    }
}
