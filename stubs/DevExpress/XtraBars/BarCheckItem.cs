// Stands in for DevExpress.XtraBars.BarCheckItem (outside code that can't be had): a bar item that keeps its caption and raises ItemClick.
namespace DevExpress.XtraBars
{
    public class BarCheckItem : BarItem
    {
        /// <summary>Where the item shows its check box, as set.</summary>
        public CheckBoxVisibility CheckBoxVisibility { get; set; }
    }
}
