// Stands in for Janus.Windows.TimeLine.ItemChangeCancelEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.TimeLine
{
    public class ItemChangeCancelEventArgs : System.EventArgs
    {

        public ItemChangeCancelEventArgs() { }

        public ItemChangeCancelEventArgs(TimeLineItem item, string propertyChanged) { Item = item; PropertyChanged = propertyChanged; }

        public TimeLineItem Item { get; set; }
        public string PropertyChanged { get; set; }
        public bool Cancel { get; set; }

        /// <summary>The value the changed property is about to take.</summary>
        public object ProposedValue { get; set; }
    }
}
