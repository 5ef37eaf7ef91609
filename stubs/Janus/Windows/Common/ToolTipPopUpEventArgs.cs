// Stands in for Janus.Windows.Common.ToolTipPopUpEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.Common
{
    public class ToolTipPopUpEventArgs : System.EventArgs
    {
        /// <summary>Set by a handler to keep the tip from showing.</summary>
        public bool Cancel { get; set; }
    }
}
