// Stands in for DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroupKind (outside code that can't be had): which commands a print-preview ribbon group holds
namespace DevExpress.XtraPrinting.Preview
{
    public enum PrintPreviewRibbonPageGroupKind
    {
        Custom,
        Document,
        Print,
        PageSetup,
        Navigation,
        Zoom,
        Background,
        Export,
        Close
    }
}
