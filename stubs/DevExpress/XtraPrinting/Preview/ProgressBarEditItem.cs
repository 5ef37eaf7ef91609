// Stands in for DevExpress.XtraPrinting.Preview.ProgressBarEditItem (outside code that can't be had): the print preview's progress bar.
namespace DevExpress.XtraPrinting.Preview
{
    public class ProgressBarEditItem : DevExpress.XtraBars.BarEditItem
    {
        /// <summary>The controller whose preview the item shows, as set.</summary>
        public object ContextSpecifier { get; set; }
    }
}
