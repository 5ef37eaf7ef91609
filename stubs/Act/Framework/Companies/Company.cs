// Stand-in for Act.Framework.Companies.Company: a company record.
namespace Act.Framework.Companies
{
    public class Company : Act.Framework.MutableEntities.MutableEntity
    {
        internal Company(Record record) : base(record) { }

        public override string ToString() { return Record.Get<string>("Name", ""); }

        /// <summary>The contacts whose Company field holds this company's name; no sorting.</summary>
        public Act.Framework.Contacts.ContactList GetContacts(Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            System.Collections.Generic.List<Act.Framework.Contacts.Contact> found = new System.Collections.Generic.List<Act.Framework.Contacts.Contact>();
            string name = Record.Get<string>("Name", "");
            if (name.Length > 0)
                foreach (Record c in Record.Store.Records("Contact"))
                    if (string.Equals(c.Get<string>("Company", ""), name, System.StringComparison.OrdinalIgnoreCase)) found.Add(new Act.Framework.Contacts.Contact(c));
            return new Act.Framework.Contacts.ContactList(found);
        }

        /// <summary>The opportunities of the company's contacts; no sorting or filtering.</summary>
        public Act.Framework.Opportunities.OpportunityList GetOpportunities(Act.Shared.Collections.SortCriteria[] sortCriteria, Act.Framework.IFilterCriteria[] filterCriteria)
        {
            System.Collections.Generic.List<Act.Framework.Opportunities.Opportunity> found = new System.Collections.Generic.List<Act.Framework.Opportunities.Opportunity>();
            foreach (Act.Framework.Contacts.Contact c in GetContacts(sortCriteria))
                foreach (Act.Framework.Opportunities.Opportunity o in c.GetOpportunities(sortCriteria, filterCriteria)) found.Add(o);
            return new Act.Framework.Opportunities.OpportunityList(found);
        }
    }
}
