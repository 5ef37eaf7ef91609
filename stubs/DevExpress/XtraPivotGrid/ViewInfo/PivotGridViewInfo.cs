// Stands in for DevExpress.XtraPivotGrid.ViewInfo.PivotGridViewInfo (outside code that can't be had): where the parts
// of a pivot grid lie on screen.
namespace DevExpress.XtraPivotGrid.ViewInfo
{
    public class PivotGridViewInfo
    {
        public PivotGridViewInfo(PivotGridControl pivot)
        {
            // The row headers take the width of the row-area fields; the column headers the rest of the client area.
            int rowWidth = 0;
            foreach (PivotGridField f in pivot.GetFieldsByArea(PivotArea.RowArea)) rowWidth += f.Width;
            System.Drawing.Rectangle client = pivot.ClientRectangle;
            ColumnHeaders = new PivotHeadersViewInfo(new System.Drawing.Rectangle(client.X + rowWidth, client.Y, System.Math.Max(client.Width - rowWidth, 0), client.Height));
        }

        public PivotHeadersViewInfo ColumnHeaders { get; }
    }
}
