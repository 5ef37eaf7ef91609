// Stands in for Janus.Windows.GridEX.ColumnActionEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public class ColumnActionEventArgs : System.EventArgs
    {

        public ColumnActionEventArgs() { }

        public ColumnActionEventArgs(GridEXColumn column) { Column = column; }

        /// <summary>The column acted on.</summary>
        public GridEXColumn Column { get; set; }
    }
}
