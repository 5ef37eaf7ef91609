// Stands in for Janus.Windows.GridEX.InitCustomEditEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public class InitCustomEditEventArgs : System.EventArgs
    {

        public InitCustomEditEventArgs() { }

        public InitCustomEditEventArgs(GridEXRow row, GridEXColumn column, object value) { Row = row; Column = column; Value = value; }

        public GridEXRow Row { get; set; }

        public GridEXColumn Column { get; set; }

        public object Value { get; set; }

        /// <summary>The control a handler supplies to edit the cell.</summary>
        public System.Windows.Forms.Control EditControl { get; set; }
    }
}
