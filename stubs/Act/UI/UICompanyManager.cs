// Stand-in for Act.UI.UICompanyManager: shows the company views.
namespace Act.UI
{
    public class UICompanyManager
    {
        private readonly ActApplication app;

        internal UICompanyManager(ActApplication app) { this.app = app; }

        public void ShowDetailView() { app.ShowView("Act.UI.ICompanyDetailView"); }
        public void ShowListView() { app.ShowView("Act.UI.ICompanyListView"); }

        /// <summary>Makes the company the current one and shows it in the company detail view.</summary>
        public void ShowCompany(Act.Framework.Companies.Company company) { app.ApplicationState.CurrentCompany = company; ShowDetailView(); }
    }
}
