// Stands in for DevExpress.XtraTab.TabPageChangedEventArgs (outside code that can't be had): the event data of
// SelectedPageChanged: the page shown before and the one shown now.
namespace DevExpress.XtraTab
{
    public class TabPageChangedEventArgs : System.EventArgs
    {
        public TabPageChangedEventArgs() { }

        public TabPageChangedEventArgs(XtraTabPage prevPage, XtraTabPage page) { PrevPage = prevPage; Page = page; }

        public XtraTabPage PrevPage { get; private set; }
        public XtraTabPage Page { get; private set; }
    }
}
