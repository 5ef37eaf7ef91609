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

        private readonly Act.Framework.Contacts.ContactList contacts;
        /// <summary>A lookup of the contacts of a list (LookupManager.LookupContacts).</summary>
        internal ContactLookup(Act.Framework.Contacts.ContactList contacts, ActFramework framework)
        {
            this.criteria = new Criteria[0]; this.contacts = contacts; this.framework = framework;
        }

        public Act.Framework.Contacts.ContactList GetContacts() { return GetContacts(null); }

        /// <summary>The contacts that meet the criteria (joined by their logical operators), or those of the list it was made of.</summary>
        public Act.Framework.Contacts.ContactList GetContacts(params Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            if (contacts != null) return new Act.Framework.Contacts.ContactList(contacts.Items);
            List<Act.Framework.Contacts.Contact> found = new List<Act.Framework.Contacts.Contact>();
            foreach (Act.Framework.Contacts.Contact c in framework.Contacts.GetAll())
                if (Criteria.MatchesAll(criteria, c.Record)) found.Add(c);
            return new Act.Framework.Contacts.ContactList(found);
        }

        public Criteria[] GetLookupCriteria() { return criteria; }

        /// <summary>The contacts that meet every criterion.</summary>
        internal Act.Framework.Contacts.ContactList Run(ActFramework framework)
        {
            if (contacts != null) return GetContacts(null);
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
