// Stands in for Janus.Windows.GridEX.GridEXCell (outside code that can't be had): one cell of a grid
// row, its column and value.
namespace Janus.Windows.GridEX
{
    public class GridEXCell
    {
        public GridEXColumn Column { get; set; }
        public object Value { get; set; }
    }
}
