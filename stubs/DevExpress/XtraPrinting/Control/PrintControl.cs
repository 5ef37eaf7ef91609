// Stands in for DevExpress.XtraPrinting.Control.PrintControl (outside code that can't be had): the control that shows a printed document.
namespace DevExpress.XtraPrinting.Control
{
    public class PrintControl : System.Windows.Forms.Control
    {
    }
}
