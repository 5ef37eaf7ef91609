// Stands in for Janus.Windows.GridEX.EditMode (outside code that can't be had): whether a cell of the grid is being edited.
namespace Janus.Windows.GridEX
{
    public enum EditMode
    {
        NotEditing,
        Editing,
        /// <summary>A cell is open for editing (Editing, as the views' callers name it).</summary>
        EditOn = Editing,
        InProgress = Editing
    }
}
