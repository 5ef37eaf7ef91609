// Stands in for Zoople.SelectionInfoUpdatedEventArgs (outside code that can't be had): the editor's selection state after a change.
namespace Zoople
{
    public class SelectionInfoUpdatedEventArgs : System.EventArgs
    {
        public SelectionStatus SelectionStatus { get; set; } = new SelectionStatus();
    }
}
