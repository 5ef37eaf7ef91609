// Stands in for Janus.Windows.GridEX.TotalRowPosition: where the total row is shown.
namespace Janus.Windows.GridEX
{
    public enum TotalRowPosition
    {
        BottomScrollable,
        BottomFixed
    }
}
