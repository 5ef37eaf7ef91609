// Stand-in for Act.Framework.Contacts.ContactManager: the contacts of the database.
using System.Collections.Generic;
using System.Data;

namespace Act.Framework.Contacts
{
    public class ContactManager : Act.Framework.MutableEntities.MutableEntityManager
    {
        private readonly ActFramework framework;

        internal ContactManager(ActFramework framework) { this.framework = framework; }

        internal Contact Get(System.Guid id)
        {
            DataRow r = framework.Store.Find("Contact", id);
            return r == null ? null : new Contact(new Record(framework.Store, "Contact", r));
        }

        /// <summary>All contacts, in the order of the database.</summary>
        internal ContactList GetAll()
        {
            List<Contact> all = new List<Contact>();
            foreach (Record r in framework.Store.Records("Contact"))
                all.Add(new Contact(r));
            return new ContactList(all);
        }

        /// <summary>The contact record of the user logged on.</summary>
        /// <summary>The secondary contacts of a contact: the contacts whose PrimaryContactID is it.</summary>
        public ContactList GetSecondaryContacts(Act.Shared.Collections.SortCriteria[] sortCriteria, Contact contact)
        {
            List<Contact> found = new List<Contact>();
            if (contact != null)
                foreach (Record r in framework.Store.Records("Contact"))
                    if (r.LinksTo("PrimaryContactID", contact.ID)) found.Add(new Contact(r));
            return new ContactList(found);
        }

        /// <summary>The contacts of the list that are tagged in it, in the order of the sort criteria.</summary>
        public ContactList GetTaggedContacts(Act.Shared.Collections.SortCriteria[] sortCriteria, ContactList list)
        {
            if (list == null) throw new System.ArgumentNullException("list");
            return new ContactList(Act.Shared.Collections.TaggedItemCollection.Tagged(list.Items, list.TaggedItems, sortCriteria));
        }

        public Contact GetMyRecord() { return Get(framework.CurrentUser.ContactID); }

        /// <summary>
        /// The field of the given real name (TABLE.COLUMN, or the column alone) when the Contact table
        /// holds that column; else Nothing, or an error when throwIfNotFound.
        /// </summary>
        public ContactFieldDescriptor GetContactFieldDescriptor(string realName, bool throwIfNotFound)
        {
            DataTable t = framework.Store.Table("Contact");
            string column = realName.Substring(realName.LastIndexOf('.') + 1);
            foreach (string name in new[] { realName, column })
                if (t.Columns.Contains(name)) return new ContactFieldDescriptor(framework.Store, t.Columns[name].ColumnName);
            if (throwIfNotFound) throw new System.ArgumentException("No contact field " + realName, "realName");
            return null;
        }

        public ContactList GetContactAsContactList(Contact contact) { return new ContactList(new[] { contact }); }

        /// <summary>The contact field of the real name, as GetContactFieldDescriptor.</summary>
        public ContactFieldDescriptor GetFieldDescriptor(string realName, bool throwIfNotFound) { return GetContactFieldDescriptor(realName, throwIfNotFound); }

        /// <summary>A new contact; Update() writes it to the database.</summary>
        public Contact CreateContact() { return new Contact(new Record(framework.Store, "Contact", null)); }

        /// <summary>The fields of the Contact table.</summary>
        public ContactFieldDescriptor[] GetFieldDescriptors() { return GetContactFieldDescriptors(); }
        protected override Act.Framework.ComponentModel.DBFieldDescriptor[] FieldDescriptors() { return GetFieldDescriptors(); }

        /// <summary>The fields of the Contact table.</summary>
        public ContactFieldDescriptor[] GetContactFieldDescriptors()
        {
            List<ContactFieldDescriptor> all = new List<ContactFieldDescriptor>();
            foreach (string c in FieldSchema.Columns(framework.Store, "Contact"))
                all.Add(new ContactFieldDescriptor(framework.Store, c));
            return all.ToArray();
        }

        /// <summary>The field of the given name, read as the name type says (a real name, TBL_CONTACT.COLUMN or the column, or a display name); Nothing when no field has it.</summary>
        public ContactFieldDescriptor GetContactFieldDescriptor(string name) { return GetContactFieldDescriptor(name, Act.Framework.MutableEntities.FieldNameType.RealName); }

        public ContactFieldDescriptor GetContactFieldDescriptor(string name, Act.Framework.MutableEntities.FieldNameType nameType)
        {
            foreach (ContactFieldDescriptor f in GetContactFieldDescriptors())
            {
                bool match = nameType == Act.Framework.MutableEntities.FieldNameType.DisplayName
                    ? string.Equals(f.DisplayName, name, System.StringComparison.OrdinalIgnoreCase)
                    : string.Equals(f.Name, name, System.StringComparison.OrdinalIgnoreCase) || string.Equals(f.ColumnName, name, System.StringComparison.OrdinalIgnoreCase);
                if (match) return f;
            }
            return null;
        }

        /// <summary>The contact records of the database's users, in the order of the users.</summary>
        public ContactList GetContactsUsers(Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            List<Contact> found = new List<Contact>();
            foreach (Record u in framework.Store.Records("User"))
            {
                Contact c = Get(u.Get<System.Guid>("ContactID", System.Guid.Empty));
                if (c != null) found.Add(c);
            }
            return new ContactList(found);
        }

        /// <summary>All contacts, ordered by the sort criteria.</summary>
        public ContactList GetContacts(Act.Shared.Collections.SortCriteria[] sortCriteria = null)
        {
            List<Contact> all = new List<Contact>(GetAll().Items);
            // A stable sort: contacts the criteria don't tell apart keep the database's order.
            all = new List<Contact>(System.Linq.Enumerable.OrderBy(all, c => c, Comparer<Contact>.Create((x, y) => Act.Shared.Collections.SortCriteria.Compare(sortCriteria, x, y))));
            return new ContactList(all);
        }

        /// <summary>Deletes the contact's record from the database.</summary>
        public void DeleteContact(Contact contact)
        {
            if (contact == null) throw new System.ArgumentNullException("contact");
            contact.Record.Delete();
        }

        /// <summary>The contacts of the given IDs that exist, in the order of the IDs.</summary>
        public ContactList GetContactsByID(Act.Shared.Collections.SortCriteria[] sortCriteria, System.Guid[] ids)
        {
            // A lookup by IDs: each contact once, whatever number of times its ID is given.
            List<Contact> found = new List<Contact>();
            HashSet<System.Guid> seen = new HashSet<System.Guid>();
            if (ids != null)
                foreach (System.Guid id in ids)
                {
                    if (!seen.Add(id)) continue;
                    Contact c = Get(id);
                    if (c != null) found.Add(c);
                }
            return new ContactList(found);
        }
    }
}
