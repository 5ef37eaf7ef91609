// Stands in for DevExpress.XtraPrinting.Preview.PrintRibbonController (outside code that can't be had): joins the ribbon to a print preview.
namespace DevExpress.XtraPrinting.Preview
{
    public class PrintRibbonController : System.ComponentModel.Component, System.ComponentModel.ISupportInitialize
    {
        public PrintRibbonController() { }

        public PrintRibbonController(System.ComponentModel.IContainer container) { if (container != null) container.Add(this); }

        public DevExpress.XtraPrinting.Control.PrintControl PrintControl { get; set; }
        public DevExpress.XtraBars.Ribbon.RibbonControl RibbonControl { get; set; }
        public DevExpress.XtraBars.Ribbon.RibbonStatusBar RibbonStatusBar { get; set; }

        /// <summary>The designer brackets its settings with these (nothing to defer here).</summary>
        public void BeginInit() { }
        public void EndInit() { }
    }
}
