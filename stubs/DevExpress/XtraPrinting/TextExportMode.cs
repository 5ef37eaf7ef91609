// Stands in for DevExpress.XtraPrinting.TextExportMode (outside code that can't be had): whether cells are exported as their values or their shown text.
namespace DevExpress.XtraPrinting
{
    public enum TextExportMode
    {
        Value,
        Text
    }
}
