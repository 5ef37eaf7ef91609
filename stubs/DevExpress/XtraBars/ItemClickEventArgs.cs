// Stands in for DevExpress.XtraBars.ItemClickEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace DevExpress.XtraBars
{
    public class ItemClickEventArgs : System.EventArgs
    {
        public ItemClickEventArgs() { }
        public ItemClickEventArgs(BarItem item) { Item = item; }

        /// <summary>The item clicked.</summary>
        public BarItem Item { get; }
    }
}
