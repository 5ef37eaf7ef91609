// Stands in for Janus.Windows.GridEX.UpdatingCellEventArgs (outside code that can't be had): the data of
// the grid's UpdatingCell event, raised before an edited cell value is written; Cancel keeps the old value.
namespace Janus.Windows.GridEX
{
    public class UpdatingCellEventArgs : System.ComponentModel.CancelEventArgs
    {
        public UpdatingCellEventArgs() { }

        public UpdatingCellEventArgs(GridEXColumn column, object initialValue, object value)
        {
            Column = column;
            InitialValue = initialValue;
            Value = value;
        }

        /// <summary>The column of the edited cell.</summary>
        public GridEXColumn Column { get; set; }

        /// <summary>The value before the edit.</summary>
        public object InitialValue { get; set; }

        /// <summary>The value about to be written.</summary>
        public object Value { get; set; }
    }
}
