// Stands in for DevExpress.XtraNavBar.NavPaneOptions (outside code that can't be had): the settings of
// a navigation bar's navigation-pane view, as its form's designer sets them.
namespace DevExpress.XtraNavBar
{
    public class NavPaneOptions
    {
        /// <summary>The pane's width when expanded, in pixels.</summary>
        public int ExpandedWidth { get; set; }

        /// <summary>Whether the groups' buttons are laid out in rows.</summary>
        public bool ShowGroupsInRows { get; set; }
    }
}
