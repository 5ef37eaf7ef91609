// Stands in for Janus.Windows.TimeLine.DroppingItemEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.TimeLine
{
    public class DroppingItemEventArgs : System.EventArgs
    {

        public DroppingItemEventArgs() { }

        public TimeLineItem Item { get; set; }
        public System.DateTime ProposedStartTime { get; set; }
        public System.DateTime ProposedEndTime { get; set; }

        /// <summary>The group row the item is dropped on.</summary>
        public object ProposedGroupRow { get; set; }

        public bool Cancel { get; set; }
    }
}
