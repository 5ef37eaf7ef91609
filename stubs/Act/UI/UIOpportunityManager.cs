// Stand-in for Act.UI.UIOpportunityManager: shows the opportunity views.
namespace Act.UI
{
    public class UIOpportunityManager
    {
        private readonly ActApplication app;

        internal UIOpportunityManager(ActApplication app) { this.app = app; }

        public void ShowOpportunityDetailView(string opportunity) { app.ShowView("Act.UI.IOpportunityView"); }
        public void ShowOpportunityView(string opportunity) { app.ShowView("Act.UI.IOpportunityListView"); }

        public void ShowListView() { app.ShowView("Act.UI.IOpportunityListView"); }

        /// <summary>Makes the opportunity the current one and shows it in the opportunity view.</summary>
        public void ShowOpportunity(Act.Framework.Opportunities.Opportunity opportunity) { app.ApplicationState.CurrentOpportunity = opportunity; app.ShowView("Act.UI.IOpportunityView"); }
    }
}
