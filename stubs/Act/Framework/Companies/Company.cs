// Stand-in for Act.Framework.Companies.Company: a company record.
namespace Act.Framework.Companies
{
    public class Company : Act.Framework.MutableEntities.MutableEntity
    {
        internal Company(Record record) : base(record) { }

        public override string ToString() { return Record.Get<string>("Name", ""); }

        public string Name { get { return Record.Get<string>("Name", ""); } set { Record.Set("Name", value); } }

        /// <summary>The contacts whose Company field holds this company's name; no sorting.</summary>
        public Act.Framework.Contacts.ContactList GetContacts(Act.Shared.Collections.SortCriteria[] sortCriteria = null)
        {
            System.Collections.Generic.List<Act.Framework.Contacts.Contact> found = new System.Collections.Generic.List<Act.Framework.Contacts.Contact>();
            string name = Record.Get<string>("Name", "");
            if (name.Length > 0)
                foreach (Record c in Record.Store.Records("Contact"))
                    if (string.Equals(c.Get<string>("COMPANYNAME", ""), name, System.StringComparison.OrdinalIgnoreCase)) found.Add(new Act.Framework.Contacts.Contact(c));
            return new Act.Framework.Contacts.ContactList(found);
        }

        /// <summary>The opportunities of the company's contacts; no sorting or filtering.</summary>
        /// <summary>The opportunities of the company's contacts (no sort criteria or filters).</summary>
        public Act.Framework.Opportunities.OpportunityList GetOpportunities() { return GetOpportunities(null, null); }

        /// <summary>The contacts linked to the company, as GetContacts.</summary>
        public Act.Framework.Contacts.ContactList GetLinkedContacts(Act.Shared.Collections.SortCriteria[] sortCriteria) { return GetContacts(sortCriteria); }

        public Act.Framework.Opportunities.OpportunityList GetOpportunities(Act.Shared.Collections.SortCriteria[] sortCriteria) { return GetOpportunities(sortCriteria, null); }

        /// <summary>The contacts linked to the company by hand (their IDs in its ContactIDs).</summary>
        public Act.Framework.Contacts.ContactList GetStaticContacts(Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            System.Collections.Generic.List<Act.Framework.Contacts.Contact> found = new System.Collections.Generic.List<Act.Framework.Contacts.Contact>();
            foreach (Record c in Record.Store.Records("Contact"))
                if (Record.LinksTo("ContactIDs", (System.Guid)c.Row["ID"])) found.Add(new Act.Framework.Contacts.Contact(c));
            return new Act.Framework.Contacts.ContactList(found);
        }

        /// <summary>Links the contacts to the company by hand (adds them to its ContactIDs) and writes it.</summary>
        public void AppendStaticContacts(Act.Framework.Contacts.ContactList contacts)
        {
            System.Collections.Generic.List<Act.Framework.Contacts.Contact> linked = new System.Collections.Generic.List<Act.Framework.Contacts.Contact>();
            foreach (Act.Framework.Contacts.Contact c in GetStaticContacts(null)) linked.Add(c);
            if (contacts != null) foreach (Act.Framework.Contacts.Contact c in contacts) if (c != null && !Record.LinksTo("ContactIDs", c.ID)) linked.Add(c);
            Record.SetLinks("ContactIDs", linked);
            Update();
        }

        /// <summary>Links the company to the opportunities to add and unlinks it from those to remove (their CompanyIDs).</summary>
        public void UpdateOpportunities(System.Guid[] opportunitiesToAdd, System.Guid[] opportunitiesToRemove)
        {
            Act.Framework.Opportunities.Opportunity.UpdateLinksOf(Record.Store, "CompanyIDs", ID, opportunitiesToAdd, opportunitiesToRemove);
        }

        /// <summary>The opportunities of the contacts linked to the company by hand.</summary>
        public Act.Framework.Opportunities.OpportunityList GetStaticOpportunities(Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            System.Collections.Generic.List<Act.Framework.Opportunities.Opportunity> found = new System.Collections.Generic.List<Act.Framework.Opportunities.Opportunity>();
            foreach (Act.Framework.Contacts.Contact c in GetStaticContacts(sortCriteria))
                foreach (Act.Framework.Opportunities.Opportunity o in c.GetOpportunities(sortCriteria, null)) found.Add(o);
            return new Act.Framework.Opportunities.OpportunityList(found);
        }

        public Act.Framework.Opportunities.OpportunityList GetOpportunities(Act.Shared.Collections.SortCriteria[] sortCriteria, Act.Framework.IFilterCriteria[] filterCriteria)
        {
            System.Collections.Generic.List<Act.Framework.Opportunities.Opportunity> found = new System.Collections.Generic.List<Act.Framework.Opportunities.Opportunity>();
            foreach (Act.Framework.Contacts.Contact c in GetContacts(sortCriteria))
                foreach (Act.Framework.Opportunities.Opportunity o in c.GetOpportunities(sortCriteria, filterCriteria)) found.Add(o);
            return new Act.Framework.Opportunities.OpportunityList(found);
        }
    }
}
