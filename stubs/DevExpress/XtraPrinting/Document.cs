// Stands in for DevExpress.XtraPrinting.Document (outside code that can't be had): a report's printed document (its pages).
namespace DevExpress.XtraPrinting
{
    public class Document
    {
    }
}
