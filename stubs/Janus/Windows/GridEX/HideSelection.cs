// Stands in for Janus.Windows.GridEX.HideSelection: how selected rows look while the grid has no focus.
namespace Janus.Windows.GridEX
{
    public enum HideSelection
    {
        Highlight,
        HighlightInactive,
        Hide,
        InactiveHighlight,
        /// <summary>The selection keeps its colours without focus.</summary>
        False,
        /// <summary>The selection is hidden while a cell editor is open.</summary>
        ActiveEditor,
        /// <summary>The selection is hidden while the grid has no focus.</summary>
        WithoutFocus,
        /// <summary>The selection is hidden while the grid has no focus.</summary>
        HideUnfocused,
        /// <summary>As the grid's designer sets it (kept; the stand-in draws the selection as always).</summary>
        WithoutInactiveGroup
    }
}
