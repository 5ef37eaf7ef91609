// Stands in for DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem (outside code that can't be had): a status item of the print preview.
namespace DevExpress.XtraPrinting.Preview
{
    public class PrintPreviewStaticItem : DevExpress.XtraBars.BarStaticItem
    {
        /// <summary>What the item shows (for example "PageOfPages"), as set.</summary>
        public string Type { get; set; }
    }
}
