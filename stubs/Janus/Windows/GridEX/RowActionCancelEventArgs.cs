// Stands in for Janus.Windows.GridEX.RowActionCancelEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public class RowActionCancelEventArgs : System.EventArgs
    {
        /// <summary>True stops the grid's action on the row.</summary>
        public bool Cancel { get; set; }
    }
}
