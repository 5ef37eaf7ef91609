// Stands in for DevExpress.XtraTab.XtraTabControl (outside code that can't be had): the type that the project's declarations name.
namespace DevExpress.XtraTab
{
    public class XtraTabControl : System.Windows.Forms.TabControl
    {
        public event System.EventHandler<DevExpress.XtraTab.TabPageChangingEventArgs> SelectedPageChanging;


        /// <summary>The page shown.</summary>
        public XtraTabPage SelectedTabPage
        {
            get { return SelectedTab as XtraTabPage; }
            set { SelectedTab = value; }
        }

        /// <summary>Tells SelectedPageChanging before another page is shown; a handler may cancel.</summary>
        protected override void OnSelecting(System.Windows.Forms.TabControlCancelEventArgs e)
        {
            if (SelectedPageChanging != null)
            {
                TabPageChangingEventArgs args = new TabPageChangingEventArgs(SelectedTab as XtraTabPage, e.TabPage as XtraTabPage);
                SelectedPageChanging(this, args);
                if (args.Cancel) e.Cancel = true;
            }
            base.OnSelecting(e);
        }
    }
}
