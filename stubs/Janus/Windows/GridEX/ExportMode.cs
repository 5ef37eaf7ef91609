// Stands in for Janus.Windows.GridEX.ExportMode (outside code that can't be had): which rows an export writes.
namespace Janus.Windows.GridEX
{
    public enum ExportMode
    {
        AllRows,
        SelectedRows
    }
}
