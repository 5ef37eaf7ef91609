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

        /// <summary>A new company, shown in the company detail view.</summary>
        public void CreateCompany() { ShowCompany(app.ActFramework.Companies.CreateCompany()); }

        /// <summary>A copy of the company (its fields and linked contacts), written and shown.</summary>
        public void DuplicateCompany(Act.Framework.Companies.Company company)
        {
            if (company == null) throw new System.ArgumentNullException("company");
            ShowCompany(new Act.Framework.Companies.Company(company.CopyRecord()));
        }

        /// <summary>Asks for a company and links the contacts to it.</summary>
        public void ShowAddContactsToCompany(Act.Framework.Contacts.ContactList contacts)
        {
            Act.Framework.Companies.Company company = UIChooser.Choose(app, "Add Contacts to Company", app.ActFramework.Companies.GetAll());
            if (company == null || contacts == null) return;
            System.Collections.Generic.List<Act.Framework.Contacts.Contact> members = company.GetStaticContacts(null).Items;
            foreach (Act.Framework.Contacts.Contact c in contacts) if (!members.Exists(m => m.ID == c.ID)) members.Add(c);
            company.Record.SetLinks("ContactIDs", members);
            company.Update();
        }
    }
}
