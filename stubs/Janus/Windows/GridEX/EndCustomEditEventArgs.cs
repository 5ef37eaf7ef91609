// Stands in for Janus.Windows.GridEX.EndCustomEditEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public class EndCustomEditEventArgs : System.EventArgs
    {

        public EndCustomEditEventArgs() { }

        public EndCustomEditEventArgs(GridEXRow row, GridEXColumn column, System.Windows.Forms.Control editControl) { Row = row; Column = column; EditControl = editControl; }

        public GridEXRow Row { get; set; }

        public GridEXColumn Column { get; set; }

        public System.Windows.Forms.Control EditControl { get; set; }

        /// <summary>The value a handler gives the cell from its edit control.</summary>
        public object Value { get; set; }

        public bool DataChanged { get; set; }
    }
}
