// Stands in for DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPageGroup (outside code that can't be had): a group of the print preview's ribbon page.
namespace DevExpress.XtraPrinting.Preview
{
    public class PrintPreviewRibbonPageGroup : DevExpress.XtraBars.Ribbon.RibbonPageGroup
    {
        /// <summary>The controller whose preview the group commands, as set.</summary>
        public object ContextSpecifier { get; set; }
        public PrintPreviewRibbonPageGroupKind Kind { get; set; }
        public DevExpress.Utils.SuperToolTip SuperTip { get; set; }
    }
}
