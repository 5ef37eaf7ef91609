// Stands in for Janus.Windows.TimeLine.ItemChangeEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.TimeLine
{
    public class ItemChangeEventArgs : System.EventArgs
    {
        /// <summary>The item that was changed.</summary>
        public TimeLineItem Item { get; set; }
    }
}
