// Stands in for DevExpress.XtraBars.BarEditItem (outside code that can't be had): a bar item that keeps its caption and raises ItemClick.
namespace DevExpress.XtraBars
{
    public class BarEditItem : BarItem
    {
        /// <summary>The repository item (editor settings) the item edits with, as set.</summary>
        public object Edit { get; set; }

        /// <summary>The value shown in the item's editor.</summary>
        public object EditValue { get; set; }

        public int EditWidth { get; set; }
        public int EditHeight { get; set; }

        /// <summary>The item's width (the older name of EditWidth).</summary>
        public int Width { get { return EditWidth; } set { EditWidth = value; } }
    }
}
