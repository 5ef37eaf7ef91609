// Stand-in for Act.Framework.Users.UserManager: the users of the database.
using System.Collections.Generic;

namespace Act.Framework.Users
{
    public class UserManager
    {
        private readonly ActFramework framework;

        internal UserManager(ActFramework framework) { this.framework = framework; }

        public User[] Users
        {
            get
            {
                List<User> all = new List<User>();
                foreach (Record r in framework.Store.Records("User"))
                    all.Add(new User(r));
                return all.ToArray();
            }
        }

        /// <summary>The number of users whose status is Active.</summary>
        public int ActiveUserCount
        {
            get { int n = 0; foreach (User u in Users) if (u.Status == Status.Active) n++; return n; }
        }

        /// <summary>The user of that name (any case), or null.</summary>
        public User GetUser(string userName)
        {
            foreach (User u in Users)
                if (string.Equals(u.Name, userName, System.StringComparison.OrdinalIgnoreCase)) return u;
            return null;
        }
        /// <summary>The user of the ID (a user's own ID, as a record manager ID, or the ID of the user's contact
        /// record, as GetMyRecord's), or null.</summary>
        public User GetUser(System.Guid id)
        {
            foreach (User u in Users)
                if (u.ID == id || u.ContactID == id) return u;
            return null;
        }
        /// <summary>The user whose contact record this is, or null.</summary>
        public User GetUser(Act.Framework.Contacts.Contact contact)
        {
            foreach (User u in Users)
                if (contact != null && u.ContactID == contact.Record.ID) return u;
            return null;
        }
    }
}
