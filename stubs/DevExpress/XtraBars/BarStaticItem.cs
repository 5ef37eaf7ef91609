// Stands in for DevExpress.XtraBars.BarStaticItem (outside code that can't be had): a bar item that keeps its caption and raises ItemClick.
namespace DevExpress.XtraBars
{
    public class BarStaticItem : BarItem
    {
        public BarStaticItemSize AutoSize { get; set; }
        public int LeftIndent { get; set; }
        public int RightIndent { get; set; }
        public int Width { get; set; }
        public DevExpress.XtraEditors.Controls.BorderStyles Border { get; set; }
        public System.Drawing.StringAlignment TextAlignment { get; set; }
    }
}
