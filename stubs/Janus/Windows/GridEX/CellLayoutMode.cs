// Stands in for Janus.Windows.GridEX.CellLayoutMode: whether a table shows plain columns or column sets.
namespace Janus.Windows.GridEX
{
    public enum CellLayoutMode { UseColumns, UseColumnSets, DefaultBehavior = UseColumns, Default = UseColumns, ColumnSets = UseColumnSets }
}
