// Stands in for Janus.Windows.GridEX.CellButtonDisplayMode: when a cell's button shows.
namespace Janus.Windows.GridEX
{
    public enum CellButtonDisplayMode
    {
        Always,
        CurrentCell,
        DisplayWhenSelected,
        /// <summary>The button shows in the current cell only (CurrentCell).</summary>
        ShowOnlyWhenCurrent = CurrentCell
    }
}
