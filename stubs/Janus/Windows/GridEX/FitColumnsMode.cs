// Stands in for Janus.Windows.GridEX.FitColumnsMode: how a printed grid's columns fit the page (the names the
// project's versions use).
namespace Janus.Windows.GridEX
{
    public enum FitColumnsMode { NoSizing, SizingColumns, Zooming, NoFit, FitSortedWidth, SizingState, ZoomToFit }
}
