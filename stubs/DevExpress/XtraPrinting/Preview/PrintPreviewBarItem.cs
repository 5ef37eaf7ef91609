// Stands in for DevExpress.XtraPrinting.Preview.PrintPreviewBarItem (outside code that can't be had): a command item of the print preview.
namespace DevExpress.XtraPrinting.Preview
{
    public class PrintPreviewBarItem : DevExpress.XtraBars.BarButtonItem
    {
        /// <summary>The controller whose preview the item commands, as set.</summary>
        public object ContextSpecifier { get; set; }
        public DevExpress.XtraPrinting.PrintingSystemCommand Command { get; set; }
    }
}
