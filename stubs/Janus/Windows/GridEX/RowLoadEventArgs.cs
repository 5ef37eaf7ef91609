// Stands in for Janus.Windows.GridEX.RowLoadEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public class RowLoadEventArgs : System.EventArgs
    {

        public RowLoadEventArgs() { }

        public RowLoadEventArgs(GridEXRow row) { Row = row; }

        /// <summary>The row being loaded or formatted.</summary>
        public GridEXRow Row { get; set; }
    }
}
