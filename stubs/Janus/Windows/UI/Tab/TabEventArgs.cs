// Stands in for Janus.Windows.UI.Tab.TabEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace Janus.Windows.UI.Tab
{
    public class TabEventArgs : System.EventArgs
    {
        public TabEventArgs() { }

        public TabEventArgs(UITabPage page) { Page = page; }

        /// <summary>The page the event is about (the page shown, for SelectedTabChanged).</summary>
        public UITabPage Page { get; private set; }
    }
}
