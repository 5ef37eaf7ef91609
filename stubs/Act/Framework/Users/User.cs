// Stand-in for Act.Framework.Users.User: a user of the database, with a role and a contact record.
using System;

namespace Act.Framework.Users
{
    public class User : Act.Framework.IUser
    {
        internal readonly Record Record;

        internal User(Record record) { Record = record; }

        public Guid ID { get { return Record.ID; } }

        public string Name { get { return Record.Get<string>("Name", ""); } }

        /// <summary>The name the user is shown by: the record's DisplayName, else the user name.</summary>
        public string DisplayName { get { var d = Record.Get<string>("DisplayName", ""); return string.IsNullOrEmpty(d) ? Name : d; } }

        public Act.Framework.Roles.Role Role { get { return Act.Framework.Roles.Role.Named(Record.Get<string>("Role", "Standard")); } }

        internal Guid ContactID { get { return Record.Get<Guid>("ContactID", Guid.Empty); } }

        /// <summary>The user's own contact record (its ContactID), Nothing where the user has none.</summary>
        public Act.Framework.Contacts.Contact Contact
        {
            get
            {
                System.Data.DataRow row = ContactID == Guid.Empty ? null : Record.Store.Find("Contact", ContactID);
                return row == null ? null : new Act.Framework.Contacts.Contact(new Record(Record.Store, "Contact", row));
            }
        }

        /// <summary>Whether the user may log on: Inactive where the user's Status column says so, else Active.</summary>
        public Status Status
        {
            get { return string.Equals(Record.Get<string>("Status", ""), "Inactive", StringComparison.OrdinalIgnoreCase) ? Status.Inactive : Status.Active; }
        }

        public override string ToString() { return Name; }
    }
}
