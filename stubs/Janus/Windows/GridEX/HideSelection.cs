// Stands in for Janus.Windows.GridEX.HideSelection: how selected rows look while the grid has no focus.
namespace Janus.Windows.GridEX
{
    public enum HideSelection
    {
        Highlight,
        HighlightInactive,
        Hide,
        InactiveHighlight
    }
}
