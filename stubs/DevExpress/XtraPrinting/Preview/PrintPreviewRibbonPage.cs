// Stands in for DevExpress.XtraPrinting.Preview.PrintPreviewRibbonPage (outside code that can't be had): the print preview's ribbon page.
namespace DevExpress.XtraPrinting.Preview
{
    public class PrintPreviewRibbonPage : DevExpress.XtraBars.Ribbon.RibbonPage
    {
        /// <summary>The controller whose preview the page commands, as set.</summary>
        public object ContextSpecifier { get; set; }
    }
}
