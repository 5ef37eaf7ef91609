// Stand-in for Act.Framework.ActFramework: the logged-on database. Its managers hold the records of the
// data file (sample.xml) in memory; changed records are written back to the file.
using System;

namespace Act.Framework
{
    public class ActFramework
    {
        internal DataStore Store;
        internal Users.User CurrentUser;

        public Contacts.ContactManager Contacts { get; private set; }
        public Companies.CompanyManager Companies { get; private set; }
        public Groups.GroupManager Groups { get; private set; }
        public Opportunities.OpportunityManager Opportunities { get; private set; }
        public Activities.ActivityManager Activities { get; private set; }
        public Users.UserManager Users { get; private set; }
        public Roles.RoleManager Roles { get; private set; }
        public CalendarDelegates.CalendarDelegateManager CalendarDelegates { get; private set; }
        public SupplementalFiles.SupplementalFileManager SupplementalFileManager { get; private set; }

        /// <summary>The name of the database logged on to (the data file's name).</summary>
        public string CurrentDatabase { get; private set; }

        public bool IsLoggedOn { get { return Store != null; } }

        /// <summary>Opens the data file and logs the named user on.</summary>
        public void LogOn(string databaseFile, string userName, string password)
        {
            DataStore store = new DataStore(databaseFile);
            Users.User user = null;
            foreach (Record r in store.Records("User"))
                if (string.Equals((string)r.Row["Name"], userName, StringComparison.OrdinalIgnoreCase))
                    user = new Users.User(r);
            if (user == null) throw new UnauthorizedAccessException("Unknown user: " + userName);
            Store = store;
            CurrentUser = user;
            CurrentDatabase = System.IO.Path.GetFileNameWithoutExtension(databaseFile);
            Contacts = new Contacts.ContactManager(this);
            Companies = new Companies.CompanyManager(this);
            Groups = new Groups.GroupManager(this);
            Opportunities = new Opportunities.OpportunityManager(this);
            Activities = new Activities.ActivityManager(this);
            Users = new Users.UserManager(this);
            Roles = new Roles.RoleManager();
            CalendarDelegates = new CalendarDelegates.CalendarDelegateManager(this);
            SupplementalFileManager = new SupplementalFiles.SupplementalFileManager(databaseFile);
        }

        public void LogOff()
        {
            Store = null;
            CurrentUser = null;
        }
    }
}
