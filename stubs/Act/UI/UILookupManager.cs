// Stand-in for Act.UI.UILookupManager: the contact lookups of the main window.
using System.Windows.Forms;

namespace Act.UI
{
    public class UILookupManager
    {
        /// <summary>A lookup of all contacts (the one current after logon).</summary>
        public class SimpleContactQuery : Act.Framework.Contacts.IContactSource
        {
            /// <summary>What the contact lookup holds.</summary>
            public enum ContactQueryType { All = 0, Any = 1, SimpleContacts = 2, Defined = 3, Other = 4, AllContacts = 5, ScheduledToContact = 6 }

            public SimpleContactQuery() { QueryType = ContactQueryType.All; }

            /// <summary>A lookup of the criteria (Nothing for none) and kind.</summary>
            public SimpleContactQuery(Act.Framework.Lookups.Criteria[] criteria, ContactQueryType queryType) { Criteria = criteria; QueryType = queryType; }

            public Act.Framework.Lookups.Criteria[] Criteria { get; private set; }
            public ContactQueryType QueryType { get; private set; }
        }

        /// <summary>A company lookup: its criteria and kind.</summary>
        public class SimpleCompanyQuery
        {
            /// <summary>What the company lookup holds.</summary>
            public enum CompanyQueryType { AllCompanies = 0, AllRecentCompanies = 1 }

            public SimpleCompanyQuery(Act.Framework.Lookups.Criteria[] criteria, object source, CompanyQueryType queryType) { Criteria = criteria; Source = source; QueryType = queryType; }

            public Act.Framework.Lookups.Criteria[] Criteria { get; private set; }
            public object Source { get; private set; }
            public CompanyQueryType QueryType { get; private set; }
        }

        private readonly ActApplication app;

        internal UILookupManager(ActApplication app) { this.app = app; }

        /// <summary>Makes the tagged contacts of the list (all of them where none is tagged) the current
        /// contact lookup, the first of them the current contact.</summary>
        public void LookupContactsSelected(object sender, Act.Framework.Contacts.ContactList contacts)
        {
            if (contacts == null) return;
            var tagged = contacts.Items.FindAll(c => contacts.TaggedEntities.Contains(c.ID));
            if (tagged.Count == 0) tagged = contacts.Items;
            app.ApplicationState.SetCurrentContactList(new Act.Framework.Contacts.ContactList(tagged),
                new SimpleContactQuery(null, SimpleContactQuery.ContactQueryType.SimpleContacts), false);
        }

        /// <summary>Makes all companies the current company lookup (its first one the current company).</summary>
        public void LookupAllCompanies()
        {
            var all = app.ActFramework.Companies.GetAll();
            app.ApplicationState.CurrentCompanyList = new Act.Framework.Companies.CompanyList(all);
            if (all.Count > 0) app.ApplicationState.CurrentCompany = all[0];
        }

        /// <summary>Makes all groups the current group lookup (its first one the current group).</summary>
        public void LookupAllGroups()
        {
            var all = app.ActFramework.Groups.GetAll();
            app.ApplicationState.CurrentGroupList = new Act.Framework.Groups.GroupList(all);
            if (all.Count > 0) app.ApplicationState.CurrentGroup = all[0];
        }

        /// <summary>Makes all opportunities the current opportunity lookup (its first one the current opportunity).</summary>
        public void LookupAllOpportunities()
        {
            var all = app.ActFramework.Opportunities.GetAll();
            app.ApplicationState.CurrentOpportunities = new Act.Framework.Opportunities.OpportunityList(all);
            if (all.Count > 0) app.ApplicationState.CurrentOpportunity = all[0];
        }

        /// <summary>The advanced query dialog with no criteria filled in.</summary>
        public void ShowAdvancedQuery() { ShowAdvancedQuery(null); }

        /// <summary>The advanced query dialog: the contacts whose field holds a text become the current lookup.</summary>
        public void ShowAdvancedQuery(Act.Framework.Lookups.Criteria[] criteria)
        {
            using (Form f = new Form { Text = "Advanced Query", ClientSize = new System.Drawing.Size(330, 110), FormBorderStyle = FormBorderStyle.FixedDialog })
            {
                ComboBox field = new ComboBox { Name = "cboField", Left = 12, Top = 12, Width = 120, DropDownStyle = ComboBoxStyle.DropDownList };
                field.Items.AddRange(new object[] { "FullName", "Company", "City", "Phone", "Email" });
                field.SelectedIndex = 0;
                TextBox value = new TextBox { Name = "txtValue", Left = 140, Top = 12, Width = 175 };
                if (criteria != null && criteria.Length > 0) { field.SelectedItem = criteria[0].FieldName; value.Text = criteria[0].Text; }
                Button ok = new Button { Name = "btnOK", Text = "OK", Left = 150, Top = 70, DialogResult = DialogResult.OK };
                Button cancel = new Button { Text = "Cancel", Left = 235, Top = 70, DialogResult = DialogResult.Cancel };
                f.Controls.AddRange(new Control[] { field, value, ok, cancel });
                f.AcceptButton = ok; f.CancelButton = cancel;
                if (f.ShowDialog(app) == DialogResult.OK)
                    app.SetContactLookup(new Act.Framework.Lookups.ContactLookup(
                        new[] { new Act.Framework.Lookups.Criteria((string)field.SelectedItem, value.Text) }));
            }
        }
    }
}
