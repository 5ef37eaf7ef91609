// Stands in for Janus.Windows.GridEX.FilterMode: whether the grid has a filter row that filters as the user types.
namespace Janus.Windows.GridEX
{
    public enum FilterMode
    {
        None,
        Automatic,
        Manual,
        /// <summary>The filter row shows (as the views' callers name it).</summary>
        On
    }
}
