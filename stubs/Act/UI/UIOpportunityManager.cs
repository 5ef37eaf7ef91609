// Stand-in for Act.UI.UIOpportunityManager: shows the opportunity views.
namespace Act.UI
{
    public class UIOpportunityManager
    {
        private readonly ActApplication app;

        internal UIOpportunityManager(ActApplication app) { this.app = app; }

        public void ShowOpportunityDetailView(string opportunity) { app.ShowView("Act.UI.IOpportunityView"); }
        public void ShowOpportunityView(string opportunity) { app.ShowView("Act.UI.IOpportunityListView"); }
    }
}
