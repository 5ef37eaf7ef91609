// Stands in for Janus.Windows.GridEX.SelectionMode: whether a grid selects one row or several.
namespace Janus.Windows.GridEX
{
    public enum SelectionMode
    {
        SingleSelection,
        MultipleSelection,
        None,
        MultipleCellSelection
    }
}
