// Stands in for TXTextControl.TableCellFormat (outside code that can't be had): the look of a table cell.
namespace TXTextControl
{
    public class TableCellFormat
    {
        public System.Drawing.Color BackColor { get; set; }
        public int LeftBorderWidth { get; set; }
        public int RightBorderWidth { get; set; }
        public int TopBorderWidth { get; set; }
        public int BottomBorderWidth { get; set; }
        public VerticalAlignment VerticalAlignment { get; set; }
    }
}
