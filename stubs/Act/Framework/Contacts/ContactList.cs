// Stand-in for Act.Framework.Contacts.ContactList: a list of contacts (a lookup's result).
using System.Collections;
using System.Collections.Generic;

namespace Act.Framework.Contacts
{
    public class ContactList : Act.Shared.Collections.DataList<Act.Shared.Collections.IData>
    {
        internal readonly List<Contact> Items;
        internal override IList InnerList { get { return Items; } }

        internal ContactList(IEnumerable<Contact> contacts) { Items = new List<Contact>(contacts); }

        /// <summary>The fields the list shows as columns where it is bound (a picker's list adds address, phone ... fields).</summary>
        public List<ContactFieldDescriptor> FieldDescriptors { get; } = new List<ContactFieldDescriptor>();

        public int Count { get { return Items.Count; } }

        /// <summary>The IDs of the contacts of the list that are tagged (selected) in its view.</summary>
        public Act.Shared.Collections.DataList<Act.Shared.Collections.IData>.TaggedObjectCollection<Act.Shared.Collections.IData> TaggedEntities { get; }
            = new Act.Shared.Collections.DataList<Act.Shared.Collections.IData>.TaggedObjectCollection<Act.Shared.Collections.IData>();

        public bool Contains(Contact contact) { return contact != null && Items.Exists(x => x.ID == contact.ID); }
        public Contact this[int index] { get { return Items[index]; } }

        /// <summary>The position of the contact (by ID) in the list; -1 where it is not in it.</summary>
        public int IndexOf(Contact contact) { return contact == null ? -1 : Items.FindIndex(x => x.ID == contact.ID); }

        /// <summary>Re-reads the contact at that position. The stand-in's contacts read their data file row
        /// directly, so they already show what was saved; only the position is checked.</summary>
        public void RefreshData(int index)
        {
            if (index < 0 || index >= Items.Count) throw new System.ArgumentOutOfRangeException("index");
        }

        public IEnumerator GetEnumerator() { return Items.GetEnumerator(); }
    }
}
