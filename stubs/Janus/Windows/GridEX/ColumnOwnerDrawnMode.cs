// Stands in for Janus.Windows.GridEX.ColumnOwnerDrawnMode: which parts of a column the code draws itself.
namespace Janus.Windows.GridEX
{
    public enum ColumnOwnerDrawnMode { None, Cells, Header, Both }
}
