// Stands in for Janus.Windows.GridEX.NewRowPosition: where the grid shows its new-record row.
namespace Janus.Windows.GridEX
{
    public enum NewRowPosition
    {
        TopRow,
        BottomRow
    }
}
