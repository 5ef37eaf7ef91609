// Stand-in for Act.Framework.Lookups.ContactLookup: a lookup of contacts by criteria.
using System.Collections.Generic;

namespace Act.Framework.Lookups
{
    public class ContactLookup
    {
        private readonly Criteria[] criteria;

        internal ContactLookup(Criteria[] criteria) { this.criteria = criteria; }
        private readonly ActFramework framework;
        internal ContactLookup(Criteria[] criteria, ActFramework framework) { this.criteria = criteria; this.framework = framework; }

        /// <summary>The contacts that meet the criteria (joined by their logical operators).</summary>
        public Act.Framework.Contacts.ContactList GetContacts(Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            List<Act.Framework.Contacts.Contact> found = new List<Act.Framework.Contacts.Contact>();
            foreach (Act.Framework.Contacts.Contact c in framework.Contacts.GetAll())
                if (Criteria.MatchesAll(criteria, c.Record)) found.Add(c);
            return new Act.Framework.Contacts.ContactList(found);
        }

        public Criteria[] GetLookupCriteria() { return criteria; }

        /// <summary>The contacts that meet every criterion.</summary>
        internal Act.Framework.Contacts.ContactList Run(ActFramework framework)
        {
            List<Act.Framework.Contacts.Contact> found = new List<Act.Framework.Contacts.Contact>();
            foreach (Act.Framework.Contacts.Contact c in framework.Contacts.GetAll())
            {
                bool ok = true;
                foreach (Criteria k in criteria) if (!k.Matches(c.Record)) ok = false;
                if (ok) found.Add(c);
            }
            return new Act.Framework.Contacts.ContactList(found);
        }
    }
}
