// Stands in for Janus.Windows.GridEX.CellButtonDisplayMode: when a cell's button shows.
namespace Janus.Windows.GridEX
{
    public enum CellButtonDisplayMode
    {
        Always,
        CurrentCell,
        DisplayWhenSelected,
        /// <summary>The button shows in the cells whose button the code sets.</summary>
        ShowWhenSpecified,
        /// <summary>The button shows in the current cell only (CurrentCell).</summary>
        ShowOnlyWhenCurrent = CurrentCell,
        /// <summary>The button shows in the cell under the mouse.</summary>
        OnHover = 100
    }
}
