// Stands in for Janus.Windows.GridEX.ColumnSetNavigation: how the user moves between a grid's column sets.
namespace Janus.Windows.GridEX
{
    public enum ColumnSetNavigation
    {
        Automatic,
        ColumnSet,
        Column
    }
}
