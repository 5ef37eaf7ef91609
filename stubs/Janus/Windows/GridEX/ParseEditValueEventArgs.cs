// Stands in for Janus.Windows.GridEX.ParseEditValueEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public class ParseEditValueEventArgs : System.EventArgs
    {

        public ParseEditValueEventArgs() { }

        public ParseEditValueEventArgs(GridEXRow row, GridEXColumn column, object value) { Row = row; Column = column; Value = value; ConvertedValue = value; }

        public GridEXRow Row { get; set; }

        public GridEXColumn Column { get; set; }

        /// <summary>The value as typed.</summary>
        public object Value { get; set; }

        /// <summary>The value the cell takes; a handler may change it.</summary>
        public object ConvertedValue { get; set; }
    }
}
