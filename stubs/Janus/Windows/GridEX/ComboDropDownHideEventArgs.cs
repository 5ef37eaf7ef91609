// Stands in for Janus.Windows.GridEX.ComboDropDownHideEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.GridEX
{
    public class ComboDropDownHideEventArgs : System.EventArgs
    {
        /// <summary>True when the drop-down closed because a value was picked.</summary>
        public bool ValueSelected { get; internal set; }
    }
}
