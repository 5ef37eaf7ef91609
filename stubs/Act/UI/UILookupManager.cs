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
            public enum ContactQueryType { All = 0, Any = 1, SimpleContacts = 2, Defined = 3, Other = 4, AllContacts = 5, ScheduledToContact = 6, Favourite = 7, Group = 8, Selection = 9, CurrentList = 10 }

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
            public enum CompanyQueryType { AllCompanies = 0, AllRecentCompanies = 1, Custom = 2 }

            public SimpleCompanyQuery(Act.Framework.Lookups.Criteria[] criteria, object source, CompanyQueryType queryType) { Criteria = criteria; Source = source; QueryType = queryType; }

            public Act.Framework.Lookups.Criteria[] Criteria { get; private set; }
            public object Source { get; private set; }
            public CompanyQueryType QueryType { get; private set; }
        }

        /// <summary>A group lookup made from the lookup menu (all groups).</summary>
        public class SimpleGroupQuery
        {
            /// <summary>What the group lookup holds.</summary>
            public enum GroupQueryType { All = 0, NewQuery = 1 }

            public SimpleGroupQuery(GroupQueryType queryType) { QueryType = queryType; }

            public GroupQueryType QueryType { get; private set; }
        }

        /// <summary>An opportunity lookup made from the lookup menu (all opportunities, or a new query of them).</summary>
        public class SimpleOpportunityQuery
        {
            /// <summary>What the opportunity lookup holds.</summary>
            public enum OpportunityQueryType { All = 0, NewQuery = 1, OpenOpportunities = 2, Default = All }

            public SimpleOpportunityQuery(OpportunityQueryType queryType) { QueryType = queryType; }

            /// <summary>A lookup of that kind (the first two arguments, criteria of the query, are not kept).</summary>
            public SimpleOpportunityQuery(object criteria, object sortCriteria, OpportunityQueryType queryType) : this(queryType) { }

            public OpportunityQueryType QueryType { get; private set; }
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
            app.ApplicationState.CurrentGroupQuery = new SimpleGroupQuery(SimpleGroupQuery.GroupQueryType.All);
            if (all.Count > 0) app.ApplicationState.CurrentGroup = all[0];
        }

        /// <summary>Makes all opportunities the current opportunity lookup (its first one the current opportunity).</summary>
        public void LookupAllOpportunities()
        {
            var all = app.ActFramework.Opportunities.GetAll();
            app.ApplicationState.CurrentOpportunities = new Act.Framework.Opportunities.OpportunityList(all);
            app.ApplicationState.CurrentOpportunityQuery = new SimpleOpportunityQuery(SimpleOpportunityQuery.OpportunityQueryType.All);
            if (all.Count > 0) app.ApplicationState.CurrentOpportunity = all[0];
        }

        /// <summary>Makes all contacts the current contact lookup (as the lookup menu's All Contacts).</summary>
        public void LookupAllContacts() { app.SetContactLookup(null); }

        /// <summary>Makes the contacts that meet the criteria the current contact lookup; false where none does
        /// (the lookup stays as it was).</summary>
        public bool LookupContact(Act.Framework.Lookups.Criteria[] criteria)
        {
            Act.Framework.Lookups.ContactLookup lookup = app.ActFramework.Lookups.LookupContactsReplace(criteria, false, false);
            if (lookup.GetContacts().Count == 0) return false;
            app.SetContactLookup(lookup);
            return true;
        }

        /// <summary>Makes the contacts of the lookup the current contact lookup (showing the contact list view when asked).</summary>
        public void LookupContacts(Act.Framework.Lookups.ContactLookup lookup, bool showListView)
        {
            if (lookup == null) return;
            app.SetContactLookup(lookup);
            if (showListView) app.UIContactManager.ShowListView();
        }

        /// <summary>Makes the companies that meet the criteria the current company lookup.</summary>
        public void LookupCompanies(Act.Framework.Lookups.Criteria[] criteria)
        {
            Act.Framework.Lookups.CompanyLookup lookup = app.ActFramework.Lookups.LookupCompaniesReplace(criteria);
            Act.Framework.Companies.CompanyList list = lookup.GetCompanies(app.ApplicationState.CurrentCompanyList == null ? null : app.ApplicationState.CurrentCompanyList.SortCriteria);
            app.ApplicationState.SetCurrentCompanyList(list, lookup, false);
        }

        /// <summary>Makes the groups that meet the criteria the current group lookup.</summary>
        public void LookupGroups(Act.Framework.Lookups.Criteria[] criteria)
        {
            Act.Framework.Lookups.GroupLookup lookup = app.ActFramework.Lookups.LookupGroupsReplace(criteria);
            Act.Framework.Groups.GroupList list = lookup.GetGroups(app.ApplicationState.CurrentGroupList == null ? null : app.ApplicationState.CurrentGroupList.SortCriteria);
            app.ApplicationState.CurrentGroupList = list;
            app.ApplicationState.CurrentGroupQuery = lookup;
            if (list.Count > 0) app.ApplicationState.CurrentGroup = list[0];
        }

        /// <summary>Makes the opportunities that meet the criteria the current opportunity lookup; false where none does.</summary>
        public bool LookupOpportunities(Act.Framework.Lookups.Criteria[] criteria)
        {
            Act.Framework.Lookups.OpportunityLookup lookup = app.ActFramework.Lookups.LookupOpportunitiesReplace(criteria);
            Act.Framework.Opportunities.OpportunityList list = lookup.GetOpportunities(app.ApplicationState.CurrentOpportunities == null ? null : app.ApplicationState.CurrentOpportunities.SortCriteria);
            if (list.Count == 0) return false;
            app.ApplicationState.SetCurrentOpportunityList(list, lookup);
            return true;
        }

        /// <summary>The advanced query dialogs of each kind of record: the records whose field holds the text
        /// become the current lookup of their kind.</summary>
        public DialogResult ShowAdvancedContactQuery(Act.Framework.Lookups.Criteria[] criteria)
        {
            Act.Framework.Lookups.Criteria[] c = AskCriteria("Advanced Query - Contacts", new object[] { "FullName", "COMPANYNAME", "BUSINESS_CITY", "BUSINESS_PHONE", "BUSINESS_EMAIL" }, criteria);
            if (c == null) return DialogResult.Cancel;
            app.SetContactLookup(new Act.Framework.Lookups.ContactLookup(c));
            return DialogResult.OK;
        }

        public DialogResult ShowAdvancedCompanyQuery(Act.Framework.Lookups.Criteria[] criteria)
        {
            Act.Framework.Lookups.Criteria[] c = AskCriteria("Advanced Query - Companies", new object[] { "Name", "City", "Phone" }, criteria);
            if (c == null) return DialogResult.Cancel;
            LookupCompanies(c);
            return DialogResult.OK;
        }

        public DialogResult ShowAdvancedGroupQuery(Act.Framework.Lookups.Criteria[] criteria)
        {
            Act.Framework.Lookups.Criteria[] c = AskCriteria("Advanced Query - Groups", new object[] { "Name", "Description" }, criteria);
            if (c == null) return DialogResult.Cancel;
            LookupGroups(c);
            return DialogResult.OK;
        }

        public DialogResult ShowAdvancedOpportunityQuery(Act.Framework.Lookups.Criteria[] criteria)
        {
            Act.Framework.Lookups.Criteria[] c = AskCriteria("Advanced Query - Opportunities", new object[] { "Name", "Stage", "Amount" }, criteria);
            if (c == null) return DialogResult.Cancel;
            Act.Framework.Lookups.OpportunityLookup lookup = app.ActFramework.Lookups.LookupOpportunitiesReplace(c);
            app.ApplicationState.SetCurrentOpportunityList(lookup.GetOpportunities(), lookup);
            return DialogResult.OK;
        }

        /// <summary>A field and a text asked for (null where the dialog is cancelled).</summary>
        private Act.Framework.Lookups.Criteria[] AskCriteria(string title, object[] fields, Act.Framework.Lookups.Criteria[] criteria)
        {
            using (Form f = new Form { Text = title, ClientSize = new System.Drawing.Size(330, 110), FormBorderStyle = FormBorderStyle.FixedDialog })
            {
                ComboBox field = new ComboBox { Name = "cboField", Left = 12, Top = 12, Width = 120, DropDownStyle = ComboBoxStyle.DropDownList };
                field.Items.AddRange(fields);
                field.SelectedIndex = 0;
                TextBox value = new TextBox { Name = "txtValue", Left = 140, Top = 12, Width = 175 };
                if (criteria != null && criteria.Length > 0) { field.SelectedItem = criteria[0].FieldName; value.Text = criteria[0].Text; }
                Button ok = new Button { Name = "btnOK", Text = "OK", Left = 150, Top = 70, DialogResult = DialogResult.OK };
                Button cancel = new Button { Text = "Cancel", Left = 235, Top = 70, DialogResult = DialogResult.Cancel };
                f.Controls.AddRange(new Control[] { field, value, ok, cancel });
                f.AcceptButton = ok; f.CancelButton = cancel;
                if (f.ShowDialog(app) != DialogResult.OK) return null;
                return new[] { new Act.Framework.Lookups.Criteria((string)field.SelectedItem, value.Text) };
            }
        }

        /// <summary>The advanced query dialog with no criteria filled in.</summary>
        public void ShowAdvancedQuery() { ShowAdvancedQuery(null); }

        /// <summary>The advanced query dialog: the contacts whose field holds a text become the current lookup.</summary>
        public void ShowAdvancedQuery(Act.Framework.Lookups.Criteria[] criteria)
        {
            using (Form f = new Form { Text = "Advanced Query", ClientSize = new System.Drawing.Size(330, 110), FormBorderStyle = FormBorderStyle.FixedDialog })
            {
                ComboBox field = new ComboBox { Name = "cboField", Left = 12, Top = 12, Width = 120, DropDownStyle = ComboBoxStyle.DropDownList };
                field.Items.AddRange(new object[] { "FullName", "COMPANYNAME", "BUSINESS_CITY", "BUSINESS_PHONE", "BUSINESS_EMAIL" });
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
