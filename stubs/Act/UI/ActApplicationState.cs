// Stand-in for Act.UI.ActApplicationState: the current records of the main window and the current
// contact lookup.
namespace Act.UI
{
    public class ActApplicationState
    {
        public Act.Framework.Contacts.Contact CurrentContact { get { return contact; } set { Set(ref contact, value, "Contact"); } }
        public Act.Framework.Companies.Company CurrentCompany { get { return company; } set { Set(ref company, value, "Company"); } }
        public Act.Framework.Groups.Group CurrentGroup { get { return group; } set { Set(ref group, value, "Group"); } }
        public Act.Framework.Opportunities.Opportunity CurrentOpportunity { get { return opportunity; } set { Set(ref opportunity, value, "Opportunity"); } }
        private Act.Framework.Contacts.Contact contact;
        private Act.Framework.Companies.Company company;
        private Act.Framework.Groups.Group group;
        private Act.Framework.Opportunities.Opportunity opportunity;

        /// <summary>Raised with the entity's name ("Contact", "Company", "Group", "Opportunity") when its
        /// current record becomes another one; the main window raises its Current...Changed events.</summary>
        internal event System.Action<string> CurrentChanged;

        /// <summary>Raised with the entity's name before its current record becomes another one.</summary>
        internal event System.Action<string> CurrentChanging;

        private void Set<T>(ref T field, T value, string entity) where T : class
        {
            if (object.ReferenceEquals(field, value)) return;
            if (CurrentChanging != null) CurrentChanging(entity);
            field = value;
            if (CurrentChanged != null) CurrentChanged(entity);
        }

        /// <summary>The companies, groups and opportunities of their current lookups (none until one is made).</summary>
        public Act.Framework.Companies.CompanyList CurrentCompanyList { get { return companyList; } set { companyList = value; if (ListChanged != null) ListChanged("Company"); } }
        private Act.Framework.Companies.CompanyList companyList;

        /// <summary>Raised with the entity's name ("Contact", "Company", "Group") when its current list becomes
        /// another one; the main window raises its Current...ListChanged events.</summary>
        internal event System.Action<string> ListChanged;

        /// <summary>The current company lookup (a UILookupManager.SimpleCompanyQuery or a query of another kind).</summary>
        public object CurrentCompanyQuery { get; set; }

        /// <summary>Makes a list of companies the current company lookup (its first company the current one).</summary>
        public void SetCurrentCompanyList(Act.Framework.Companies.CompanyList list, object query, bool keepCurrentCompany)
        {
            CurrentCompanyList = list;
            CurrentCompanyQuery = query;
            if (!keepCurrentCompany && list != null && list.Count > 0) CurrentCompany = list[0];
        }

        /// <summary>The company of the company detail view, as a list (empty without a current company).</summary>
        public Act.Framework.Companies.CompanyList CurrentCompanyDetailList
        {
            get { return company == null ? new Act.Framework.Companies.CompanyList() : new Act.Framework.Companies.CompanyList(new[] { company }); }
        }
        public Act.Framework.Groups.GroupList CurrentGroupList { get { return groupList; } set { groupList = value; if (ListChanged != null) ListChanged("Group"); } }
        private Act.Framework.Groups.GroupList groupList;
        public Act.Framework.Opportunities.OpportunityList CurrentOpportunities { get; set; }

        /// <summary>The current group lookup (a UILookupManager.SimpleGroupQuery or a GroupLookup).</summary>
        public object CurrentGroupQuery { get; set; }

        /// <summary>The current opportunity lookup (a UILookupManager.SimpleOpportunityQuery or an OpportunityLookup).</summary>
        public object CurrentOpportunityQuery { get; set; }

        /// <summary>Makes a list of opportunities the current opportunity lookup (its first one the current opportunity).</summary>
        public void SetCurrentOpportunityList(Act.Framework.Opportunities.OpportunityList list, object query)
        {
            CurrentOpportunities = list;
            CurrentOpportunityQuery = query;
            if (list != null && list.Count > 0) CurrentOpportunity = list[0];
        }

        /// <summary>The contacts of the current lookup.</summary>
        public Act.Framework.Contacts.ContactList CurrentContactList { get { return contactList; } internal set { contactList = value; if (ListChanged != null) ListChanged("Contact"); } }
        private Act.Framework.Contacts.ContactList contactList;

        /// <summary>The current lookup: a UILookupManager.SimpleContactQuery or a ContactLookup.</summary>
        public object CurrentContactQuery { get; internal set; }

        /// <summary>Whether a database synchronisation runs (the stand-in has none, so it stays false).</summary>
        public bool DatabaseSyncIsActive { get; internal set; }

        /// <summary>Whether the current lookup is the one of all contacts.</summary>
        public bool IsCurrentContactQueryAllContacts { get { return CurrentContactQuery is UILookupManager.SimpleContactQuery; } }

        /// <summary>Makes a list of contacts the current lookup (its first contact the current one).</summary>
        public void SetCurrentContactList(Act.Framework.Contacts.ContactList list, object query, bool keepCurrentContact)
        {
            CurrentContactList = list;
            CurrentContactQuery = query;
            if (!keepCurrentContact && list != null && list.Count > 0) CurrentContact = list.Items[0];
        }

        public void SetCurrentContactList(Act.Framework.Contacts.ContactList list, object query)
        {
            SetCurrentContactList(list, query, false);
        }

        /// <summary>The handler of LayoutChanged, LayoutLoading and LayoutLoaded.</summary>
        public delegate void LayoutChangeHandler(Act.UI.LayoutDesigner.LayoutFileInfo layoutFileInfo);

        /// <summary>The handler of LayoutChanging, which may cancel the change.</summary>
        public delegate void LayoutChangingHandler(Act.UI.LayoutDesigner.LayoutFileInfo layoutFileInfo, System.ComponentModel.CancelEventArgs e);

        /// <summary>Raised around a change of the detail view's layout (the stand-in keeps one layout, so none is raised yet).</summary>
        public event LayoutChangingHandler LayoutChanging;
        public event LayoutChangeHandler LayoutChanged;
        public event LayoutChangeHandler LayoutLoading;
        public event LayoutChangeHandler LayoutLoaded;

        internal ActApplicationState() { }
    }
}
