// Stands in for DevExpress.XtraPrinting.PrintDocumentEventArgs (outside code that can't be had): the printed document an event is about.
namespace DevExpress.XtraPrinting
{
    public class PrintDocumentEventArgs : System.EventArgs
    {
    }
}
