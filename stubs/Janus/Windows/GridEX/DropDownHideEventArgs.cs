// Stands in for Janus.Windows.GridEX.DropDownHideEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public class DropDownHideEventArgs : System.EventArgs
    {
        public DropDownHideEventArgs() { }

        public DropDownHideEventArgs(GridEXColumn column, bool valueSelected)
        {
            Column = column;
            ValueSelected = valueSelected;
        }

        /// <summary>The column whose drop-down list closed.</summary>
        public GridEXColumn Column { get; private set; }

        /// <summary>Whether an item of the list was chosen (false when the list closed without a choice).</summary>
        public bool ValueSelected { get; private set; }
    }
}
