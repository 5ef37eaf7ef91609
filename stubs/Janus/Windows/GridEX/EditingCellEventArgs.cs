// Stands in for Janus.Windows.GridEX.EditingCellEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public class EditingCellEventArgs : System.EventArgs
    {

        public EditingCellEventArgs() { }

        public EditingCellEventArgs(GridEXColumn column, object value) { Column = column; Value = value; }

        /// <summary>The column of the cell about to be edited.</summary>
        public GridEXColumn Column { get; set; }

        public object Value { get; set; }

        /// <summary>Set by a handler to keep the cell from being edited.</summary>
        public bool Cancel { get; set; }
    }
}
