// Stand-in for Act.Framework.Contacts.ContactList: a list of contacts (a lookup's result).
using System.Collections;
using System.Collections.Generic;

namespace Act.Framework.Contacts
{
    public class ContactList : IEnumerable
    {
        internal readonly List<Contact> Items;

        internal ContactList(IEnumerable<Contact> contacts) { Items = new List<Contact>(contacts); }

        /// <summary>The fields the list shows as columns where it is bound (a picker's list adds address, phone ... fields).</summary>
        public List<ContactFieldDescriptor> FieldDescriptors { get; } = new List<ContactFieldDescriptor>();

        public int Count { get { return Items.Count; } }
        public Contact this[int index] { get { return Items[index]; } }

        public IEnumerator GetEnumerator() { return Items.GetEnumerator(); }
    }
}
