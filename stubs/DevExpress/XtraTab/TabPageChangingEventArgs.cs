// Stands in for DevExpress.XtraTab.TabPageChangingEventArgs (outside code that can't be had): the event data that the project's declarations name.
namespace DevExpress.XtraTab
{
    public class TabPageChangingEventArgs : System.EventArgs
    {

        public TabPageChangingEventArgs() { }

        public TabPageChangingEventArgs(XtraTabPage prevPage, XtraTabPage page) { PrevPage = prevPage; Page = page; }

        /// <summary>The page about to be shown.</summary>
        public XtraTabPage Page { get; set; }

        public XtraTabPage PrevPage { get; set; }

        /// <summary>Set by a handler to stay on the current page.</summary>
        public bool Cancel { get; set; }
    }
}
