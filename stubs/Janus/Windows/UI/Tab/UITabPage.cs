// Stands in for Janus.Windows.UI.Tab.UITabPage (outside code that can't be had): the type that the project's declarations name.
namespace Janus.Windows.UI.Tab
{
    public class UITabPage : System.Windows.Forms.TabPage
    {
        /// <summary>The page's key among the tab's pages.</summary>
        public string Key { get; set; }

        /// <summary>The image shown on the page's tab.</summary>
        public System.Drawing.Image Image { get; set; }

        /// <summary>The look of the page's panel (kept as set).</summary>
        public Janus.Windows.UI.FormatStyle PanelFormatStyle { get; } = new Janus.Windows.UI.FormatStyle();

        /// <summary>The icon shown on the page's tab (kept).</summary>
        public System.Drawing.Icon Icon { get; set; }

        private bool tabVisible = true;
        private System.Windows.Forms.TabControl hiddenFrom;
        private int hiddenAt;

        /// <summary>Whether the page's tab shows: a hidden page leaves its tab control and comes back at its place.</summary>
        public bool TabVisible
        {
            get { return tabVisible; }
            set
            {
                if (value == tabVisible) return;
                tabVisible = value;
                System.Windows.Forms.TabControl tabs = Parent as System.Windows.Forms.TabControl;
                if (!value && tabs != null)
                {
                    hiddenFrom = tabs;
                    hiddenAt = tabs.TabPages.IndexOf(this);
                    tabs.TabPages.Remove(this);
                }
                else if (value && hiddenFrom != null)
                {
                    hiddenFrom.TabPages.Insert(System.Math.Min(hiddenAt, hiddenFrom.TabPages.Count), this);
                    hiddenFrom = null;
                }
            }
        }
    }
}
