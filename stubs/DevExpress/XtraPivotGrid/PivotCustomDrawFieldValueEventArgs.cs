// Stands in for DevExpress.XtraPivotGrid.PivotCustomDrawFieldValueEventArgs (outside code that can't be had): the header cell of a pivot grid being drawn.
namespace DevExpress.XtraPivotGrid
{
    public class PivotCustomDrawFieldValueEventArgs : System.EventArgs
    {
        public PivotArea Area { get; set; }
        public string DisplayText { get; set; }
        public System.Drawing.Rectangle Bounds { get; set; }
        public System.Drawing.Graphics Graphics { get; set; }
        public DevExpress.Utils.AppearanceObject Appearance { get; } = new DevExpress.Utils.AppearanceObject();
        public bool Handled { get; set; }
        /// <summary>The Graphics with its brushes.</summary>
        public DevExpress.Utils.Drawing.GraphicsCache GraphicsCache { get; set; }
        /// <summary>The cell's caption and where it goes.</summary>
        public DevExpress.Utils.Drawing.HeaderObjectInfoArgs Info { get; set; }
    }
}
