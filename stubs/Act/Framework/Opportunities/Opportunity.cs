// Stand-in for Act.Framework.Opportunities.Opportunity: a opportunity record.
namespace Act.Framework.Opportunities
{
    public class Opportunity : Act.Framework.MutableEntities.MutableEntity
    {
        internal Opportunity(Record record) : base(record) { }

        public override string ToString() { return Record.Get<string>("Name", ""); }

        /// <summary>Whether the user logged on manages the opportunity (its RecordManagerID).</summary>
        public bool IsCallerRecordManager { get { return Record.Get("RecordManagerID", System.Guid.Empty) == Record.Store.CurrentUserID; } }

        /// <summary>Drops the changes not written yet (a new opportunity is not written at all).</summary>
        public void Cancel() { Record.Pending.Clear(); }

        /// <summary>The contact of the opportunity (its ContactID field); no sorting.</summary>
        public Act.Framework.Contacts.ContactList GetContacts(Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            System.Collections.Generic.List<Act.Framework.Contacts.Contact> found = new System.Collections.Generic.List<Act.Framework.Contacts.Contact>();
            System.Guid id = Record.Get("ContactID", System.Guid.Empty);
            System.Data.DataRow r = id == System.Guid.Empty ? null : Record.Store.Find("Contact", id);
            if (r != null) found.Add(new Act.Framework.Contacts.Contact(new Record(Record.Store, "Contact", r)));
            // Further contacts (UpdateContacts) are in ContactIDs.
            foreach (string more in Record.Get<string>("ContactIDs", "").Split(new[] { ',' }, System.StringSplitOptions.RemoveEmptyEntries))
            {
                System.Guid g = new System.Guid(more.Trim());
                System.Data.DataRow m = g == id ? null : Record.Store.Find("Contact", g);
                if (m != null) found.Add(new Act.Framework.Contacts.Contact(new Record(Record.Store, "Contact", m)));
            }
            return new Act.Framework.Contacts.ContactList(found);
        }

        /// <summary>The contacts of the opportunity, unsorted.</summary>
        public Act.Framework.Contacts.ContactList GetContacts() { return GetContacts((Act.Shared.Collections.SortCriteria[])null); }

        /// <summary>The names of the opportunity's contacts, separated by commas.</summary>
        public string ContactNames
        {
            get
            {
                System.Collections.Generic.List<string> names = new System.Collections.Generic.List<string>();
                foreach (Act.Framework.Contacts.Contact c in GetContacts()) names.Add(c.FullName);
                return string.Join(", ", names.ToArray());
            }
        }

        /// <summary>The contacts of the opportunity (as GetContacts(sortCriteria)) that pass every filter.</summary>
        public Act.Framework.Contacts.ContactList GetContacts(Act.Shared.Collections.SortCriteria[] sortCriteria, IFilterCriteria[] filterCriteria)
        {
            System.Collections.Generic.List<Act.Framework.Contacts.Contact> found = new System.Collections.Generic.List<Act.Framework.Contacts.Contact>();
            foreach (Act.Framework.Contacts.Contact c in GetContacts(sortCriteria))
                if (FilterClause.PassesAll(filterCriteria, c.Record)) found.Add(c);
            return new Act.Framework.Contacts.ContactList(found);
        }

        /// <summary>The opportunity's stage (its Stage field); Nothing when the field is empty.</summary>
        /// <summary>The groups linked to the opportunity (its GroupIDs).</summary>
        public Act.Framework.Groups.GroupList GetGroups(Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            System.Collections.Generic.List<Act.Framework.Groups.Group> found = new System.Collections.Generic.List<Act.Framework.Groups.Group>();
            foreach (Record r in Record.Store.Records("Group"))
                if (Record.LinksTo("GroupIDs", r.ID)) found.Add(new Act.Framework.Groups.Group(r));
            return new Act.Framework.Groups.GroupList(found);
        }

        /// <summary>The product lines of the opportunity, unsorted.</summary>
        public Act.Framework.CustomEntities.CustomEntityList<OpportunityProduct> GetProducts() { return GetProducts(null); }

        /// <summary>The product lines of the opportunity (OpportunityProduct records whose OpportunityIDs hold it).</summary>
        public Act.Framework.CustomEntities.CustomEntityList<OpportunityProduct> GetProducts(Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            System.Collections.Generic.List<OpportunityProduct> found = new System.Collections.Generic.List<OpportunityProduct>();
            System.Data.DataTable table = Record.Store.Table("OpportunityProduct");
            if (table != null && ID != System.Guid.Empty)
                foreach (Record r in Record.Store.Records("OpportunityProduct"))
                    if (r.LinksTo("OpportunityIDs", ID)) found.Add(new OpportunityProduct(new Act.Framework.CustomEntities.CustomSubEntityInitializationState(r)));
            return new Act.Framework.CustomEntities.CustomEntityList<OpportunityProduct>(found);
        }

        /// <summary>Puts the product lines on the opportunity (their OpportunityIDs get it) and deletes those removed; the
        /// lines are written at once (a new opportunity is written first, to have its ID).</summary>
        public void UpdateProducts(OpportunityProduct[] productsToAdd, OpportunityProduct[] productsToRemove)
        {
            if (productsToAdd != null && productsToAdd.Length > 0 && Record.Row == null) Record.Update();
            if (productsToAdd != null)
                foreach (OpportunityProduct p in productsToAdd)
                    if (p != null) { p.SetOpportunities(new OpportunityList(new[] { this })); p.Update(); }
            if (productsToRemove != null)
                foreach (OpportunityProduct p in productsToRemove)
                    if (p != null && p.Record.Row != null) p.Record.Delete();
        }

        /// <summary>Adds and removes contacts of the opportunity by ID (its ContactIDs; ContactID keeps the first).</summary>
        /// <summary>Links the companies to add and unlinks those to remove (its CompanyIDs); Update() writes it.</summary>
        public void UpdateCompanies(System.Guid[] companiesToAdd, System.Guid[] companiesToRemove) { UpdateLinks("CompanyIDs", companiesToAdd, companiesToRemove); }

        /// <summary>Links the groups to add and unlinks those to remove (its GroupIDs); Update() writes it.</summary>
        public void UpdateGroups(System.Guid[] groupsToAdd, System.Guid[] groupsToRemove) { UpdateLinks("GroupIDs", groupsToAdd, groupsToRemove); }

        /// <summary>UpdateOpportunities of a contact, company or group (column ContactIDs, CompanyIDs or GroupIDs): the
        /// opportunities of the IDs to add get the record among their links, those to remove lose it; each is written.</summary>
        internal static void UpdateLinksOf(DataStore store, string column, System.Guid id, System.Guid[] toAdd, System.Guid[] toRemove)
        {
            if (store.Table("Opportunity") == null) return;
            foreach (bool adding in new[] { true, false })
                foreach (System.Guid g in (adding ? toAdd : toRemove) ?? new System.Guid[0])
                {
                    System.Data.DataRow row = store.Find("Opportunity", g);
                    if (row == null) continue;
                    Opportunity o = new Opportunity(new Record(store, "Opportunity", row));
                    System.Guid[] one = { id };
                    if (column == "ContactIDs") o.UpdateContacts(adding ? one : null, adding ? null : one);
                    else o.UpdateLinks(column, adding ? one : null, adding ? null : one);
                    o.Update();
                }
        }

        private void UpdateLinks(string column, System.Guid[] toAdd, System.Guid[] toRemove)
        {
            System.Collections.Generic.List<string> ids = new System.Collections.Generic.List<string>(
                Record.Get<string>(column, "").Split(new[] { ',' }, System.StringSplitOptions.RemoveEmptyEntries));
            ids = ids.ConvertAll(i => i.Trim());
            if (toAdd != null) foreach (System.Guid g in toAdd) if (g != System.Guid.Empty && !ids.Contains(g.ToString())) ids.Add(g.ToString());
            if (toRemove != null) foreach (System.Guid g in toRemove) ids.Remove(g.ToString());
            Record.Set(column, string.Join(",", ids.ToArray()));
        }

        public void UpdateContacts(System.Guid[] contactsToAdd, System.Guid[] contactsToRemove)
        {
            System.Collections.Generic.List<System.Guid> ids = new System.Collections.Generic.List<System.Guid>();
            foreach (Act.Framework.Contacts.Contact c in GetContacts(null)) ids.Add(c.ID);
            if (contactsToAdd != null) foreach (System.Guid g in contactsToAdd) if (g != System.Guid.Empty && !ids.Contains(g)) ids.Add(g);
            if (contactsToRemove != null) foreach (System.Guid g in contactsToRemove) ids.Remove(g);
            Record.Set("ContactID", ids.Count == 0 ? (object)null : ids[0]);
            Record.Set("ContactIDs", string.Join(",", ids.ConvertAll(g => g.ToString()).ToArray()));
        }

        // The linked records in the order they were linked (no sort criteria).
        public Act.Framework.Companies.CompanyList GetCompanies() { return GetCompanies(null); }
        public Act.Framework.Groups.GroupList GetGroups() { return GetGroups(null); }

        /// <summary>The companies linked to the opportunity (its CompanyIDs).</summary>
        public Act.Framework.Companies.CompanyList GetCompanies(Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            System.Collections.Generic.List<Act.Framework.Companies.Company> found = new System.Collections.Generic.List<Act.Framework.Companies.Company>();
            foreach (Record r in Record.Store.Records("Company"))
                if (Record.LinksTo("CompanyIDs", r.ID)) found.Add(new Act.Framework.Companies.Company(r));
            return new Act.Framework.Companies.CompanyList(found);
        }

        // The fields of the opportunity's row.
        public string Name { get { return Record.Get<string>("Name", ""); } set { Record.Set("Name", value); } }
        public OpportunityStatus Status
        {
            get { return (OpportunityStatus)Record.Get<int>("Status", (int)OpportunityStatus.Open); }
            set { Record.Set("Status", (int)value); }
        }
        /// <summary>The probability of closing, a percentage.</summary>
        public int Probability { get { return Record.Get<int>("Probability", 0); } set { Record.Set("Probability", value); } }
        public System.DateTime OpenDate { get { return Record.Get("OpenDate", CreateDate); } set { Record.Set("OpenDate", value); } }
        public System.DateTime EstimatedCloseDate { get { return Record.Get("EstimatedCloseDate", System.DateTime.MinValue); } set { Record.Set("EstimatedCloseDate", value); } }
        public System.DateTime ActualCloseDate { get { return Record.Get("ActualCloseDate", System.DateTime.MinValue); } set { Record.Set("ActualCloseDate", value); } }
        public string Reason { get { return Record.Get<string>("Reason", ""); } set { Record.Set("Reason", value); } }
        public bool IsPrivate { get { return Record.Get<bool>("IsPrivate", false); } set { Record.Set("IsPrivate", value); } }
        public System.DateTime CreateDate { get { return Record.Get("CreateDate", System.DateTime.MinValue); } }
        public System.DateTime EditDate { get { return Record.Get("EditDate", System.DateTime.MinValue); } }
        public string Creator { get { return Record.Get<string>("Creator", ""); } }
        public string RecordCreator { get { return Creator; } }
        public string LastEditor { get { return Record.Get<string>("LastEditor", ""); } }
        public string AccessType { get { return IsPrivate ? "Private" : "Public"; } }

        // The opportunity's user fields.
        public string User1 { get { return Record.Get<string>("User1", ""); } set { Record.Set("User1", value); } }
        public string User2 { get { return Record.Get<string>("User2", ""); } set { Record.Set("User2", value); } }
        public string User3 { get { return Record.Get<string>("User3", ""); } set { Record.Set("User3", value); } }
        public string User4 { get { return Record.Get<string>("User4", ""); } set { Record.Set("User4", value); } }
        public string User5 { get { return Record.Get<string>("User5", ""); } set { Record.Set("User5", value); } }
        public string User6 { get { return Record.Get<string>("User6", ""); } set { Record.Set("User6", value); } }
        public string User7 { get { return Record.Get<string>("User7", ""); } set { Record.Set("User7", value); } }
        public string User8 { get { return Record.Get<string>("User8", ""); } set { Record.Set("User8", value); } }

        /// <summary>The user who manages the record (the name of the user of its RecordManagerID).</summary>
        public new string RecordManager
        {
            get
            {
                System.Guid id = RecordManagerID;
                System.Data.DataRow u = id == System.Guid.Empty ? null : Record.Store.Find("User", id);
                return u == null ? "" : u["Name"] as string ?? "";
            }
        }
        public System.Guid RecordManagerID { get { return Record.Get("RecordManagerID", System.Guid.Empty); } }
        public void SetRecordManager(Act.Framework.Users.User user) { Record.Set("RecordManagerID", user == null ? (object)null : user.ID); }

        /// <summary>The total of the product lines (the Amount field for an opportunity without lines).</summary>
        public decimal ProductTotal
        {
            get
            {
                Act.Framework.CustomEntities.CustomEntityList<OpportunityProduct> lines = GetProducts(null);
                if (lines.Count == 0) return Record.Get<decimal>("Amount", 0m);
                decimal total = 0m;
                foreach (OpportunityProduct p in lines) total += p.Total;
                return total;
            }
        }
        /// <summary>The product total less the lines' costs.</summary>
        public decimal GrossMargin
        {
            get
            {
                decimal cost = 0m;
                foreach (OpportunityProduct p in GetProducts(null)) cost += p.Cost * p.Quantity;
                return ProductTotal - cost;
            }
        }
        /// <summary>The product total weighted by the probability of closing.</summary>
        public decimal WeightedTotal { get { return System.Math.Round(ProductTotal * Probability / 100m, 2); } }
        /// <summary>The days from the open date to the actual close date (today while the opportunity is open).</summary>
        public int DaysOpen
        {
            get
            {
                if (OpenDate == System.DateTime.MinValue) return 0;
                System.DateTime end = Status == OpportunityStatus.Open || ActualCloseDate == System.DateTime.MinValue ? System.DateTime.Today : ActualCloseDate;
                return System.Math.Max(0, (int)(end.Date - OpenDate.Date).TotalDays);
            }
        }

        /// <summary>The activities linked to the opportunity (their OpportunityIDs).</summary>
        public Act.Framework.Activities.ActivityList GetActivities()
        {
            System.Collections.Generic.List<Act.Framework.Activities.Activity> found = new System.Collections.Generic.List<Act.Framework.Activities.Activity>();
            foreach (Record r in Record.Store.Records("Activity"))
                if (r.LinksTo("OpportunityIDs", ID)) found.Add(new Act.Framework.Activities.Activity(null, r));
            return new Act.Framework.Activities.ActivityList(found);
        }

        public Stage Stage
        {
            get { string name = Record.Get<string>("Stage", ""); return name.Length == 0 ? null : new Stage(name); }
            set { Record.Set("Stage", value == null ? null : value.Name); }
        }
    }
}
