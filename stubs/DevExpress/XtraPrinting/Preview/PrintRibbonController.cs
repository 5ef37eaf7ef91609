// Stands in for DevExpress.XtraPrinting.Preview.PrintRibbonController (outside code that can't be had): joins the ribbon to a print preview.
namespace DevExpress.XtraPrinting.Preview
{
    public class PrintRibbonController : System.ComponentModel.Component
    {
    }
}
