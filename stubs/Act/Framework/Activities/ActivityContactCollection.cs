// Stand-in for Act.Framework.Activities.ActivityContactCollection: the contacts of an activity. The collection an
// activity hands out is its own: Add and RemoveAt edit the activity's contacts, which its Update() writes.
using System;
using System.Collections.Generic;

namespace Act.Framework.Activities
{
    public class ActivityContactCollection : IEnumerable<ActivityContact>
    {
        private readonly List<Act.Framework.Contacts.Contact> items;

        /// <summary>The activity's contacts, in order.</summary>
        public IEnumerator<ActivityContact> GetEnumerator()
        {
            foreach (Act.Framework.Contacts.Contact c in items.ToArray())
                yield return new ActivityContact(c);
        }

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return GetEnumerator(); }

        /// <summary>The contacts as a contact list (a copy).</summary>
        internal Act.Framework.Contacts.ContactList Contacts { get { return new Act.Framework.Contacts.ContactList(items); } }

        public ActivityContactCollection(Act.Framework.Contacts.ContactList contacts) { items = new List<Act.Framework.Contacts.Contact>(contacts.Items); }

        /// <summary>The contacts of a comma-separated ID list (ids of no contact are skipped).</summary>
        internal ActivityContactCollection(ActFramework framework, string ids, ActivityTemplate owner)
        {
            items = new List<Act.Framework.Contacts.Contact>();
            foreach (string id in ids.Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries))
            {
                Act.Framework.Contacts.Contact c = framework.Contacts.Get(new Guid(id));
                if (c != null) items.Add(c);
            }
        }

        public int Count { get { return items.Count; } }

        public ActivityContact this[int index] { get { return new ActivityContact(items[index]); } }

        /// <summary>Adds a contact (once).</summary>
        public void Add(Act.Framework.Contacts.Contact contact)
        {
            if (contact == null) throw new ArgumentNullException("contact");
            if (!items.Exists(c => c.ID == contact.ID)) items.Add(contact);
        }

        public void RemoveAt(int index) { items.RemoveAt(index); }

        /// <summary>Takes every contact off.</summary>
        public void Clear() { items.Clear(); }

        internal string IdList()
        {
            List<string> ids = new List<string>();
            foreach (Act.Framework.Contacts.Contact c in items) ids.Add(c.ID.ToString());
            return string.Join(",", ids.ToArray());
        }
    }
}
