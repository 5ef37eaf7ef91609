// Stand-in for Act.UI.UIGroupManager: shows the group views.
namespace Act.UI
{
    public class UIGroupManager
    {
        private readonly ActApplication app;

        internal UIGroupManager(ActApplication app) { this.app = app; }

        public void ShowDetailView() { app.ShowView("Act.UI.IGroupDetailView"); }
        public void ShowListView() { app.ShowView("Act.UI.IGroupListView"); }

        /// <summary>Makes the group the current one and shows it in the group detail view.</summary>
        public void ShowGroup(Act.Framework.Groups.Group group) { app.ApplicationState.CurrentGroup = group; ShowDetailView(); }
    }
}
