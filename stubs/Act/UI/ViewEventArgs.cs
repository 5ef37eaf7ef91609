// Stand-in for Act.UI.ViewEventArgs: the view that was loaded.
namespace Act.UI
{
    public class ViewEventArgs : System.EventArgs
    {
        public object View { get; private set; }

        internal ViewEventArgs(object view) { View = view; }
    }
}
