// Stand-in for Act.Framework.Contacts.ContactManager: the contacts of the database.
using System.Collections.Generic;
using System.Data;

namespace Act.Framework.Contacts
{
    public class ContactManager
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
                if (t.Columns.Contains(name)) return new ContactFieldDescriptor { Column = t.Columns[name].ColumnName };
            if (throwIfNotFound) throw new System.ArgumentException("No contact field " + realName, "realName");
            return null;
        }

        public ContactList GetContactAsContactList(Contact contact) { return new ContactList(new[] { contact }); }
    }
}
