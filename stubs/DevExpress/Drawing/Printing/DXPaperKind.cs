// Stands in for DevExpress.Drawing.Printing.DXPaperKind (outside code that can't be had): a standard paper size.
namespace DevExpress.Drawing.Printing
{
    public enum DXPaperKind
    {
        Custom = 0,
        Letter = 1,
        Legal = 5,
        A4 = 9
    }
}
