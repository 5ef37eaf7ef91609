// Stand-in for Act.UI.UIOpportunityManager: shows the opportunity views.
namespace Act.UI
{
    public class UIOpportunityManager
    {
        private readonly ActApplication app;

        internal UIOpportunityManager(ActApplication app) { this.app = app; }

        public void ShowOpportunityDetailView(string opportunity) { app.ShowView("Act.UI.IOpportunityDetailView"); }
        public void ShowOpportunityView(string opportunity) { app.ShowView("Act.UI.IOpportunityView"); }

        public void ShowListView() { app.ShowView("Act.UI.IOpportunityView"); }

        /// <summary>Makes the opportunity the current one and shows it in the opportunity detail view.</summary>
        public void ShowOpportunity(Act.Framework.Opportunities.Opportunity opportunity) { app.ApplicationState.CurrentOpportunity = opportunity; app.ShowView("Act.UI.IOpportunityDetailView"); }

        /// <summary>A new opportunity of that name, made the current one and shown in the opportunity detail view.</summary>
        public void NewOpportunity(string name)
        {
            Act.Framework.Opportunities.Opportunity opportunity = app.ActFramework.Opportunities.CreateOpportunity();
            opportunity.Name = name ?? "";
            ShowOpportunity(opportunity);
        }

        /// <summary>Shows the current opportunity in the opportunity detail view.</summary>
        public void ShowDetailView() { app.ShowView("Act.UI.IOpportunityDetailView"); }

        /// <summary>A copy of the opportunity (its fields, contacts and products' links), written and shown.</summary>
        public void DuplicateOpportunity(Act.Framework.Opportunities.Opportunity opportunity)
        {
            if (opportunity == null) throw new System.ArgumentNullException("opportunity");
            ShowOpportunity(new Act.Framework.Opportunities.Opportunity(opportunity.CopyRecord()));
        }
    }
}
