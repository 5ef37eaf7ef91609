// Stand-in for Act.Framework.ActFramework: the logged-on database. Its managers hold the records of the
// data file (sample.xml) in memory; changed records are written back to the file.
using System;

namespace Act.Framework
{
    public class ActFramework
    {
        internal DataStore Store;
        /// <summary>The logged-on user (null before LogOn).</summary>
        public Users.User CurrentUser { get; internal set; }

        public Contacts.ContactManager Contacts { get; private set; }
        public Companies.CompanyManager Companies { get; private set; }
        public Groups.GroupManager Groups { get; private set; }
        public Opportunities.OpportunityManager Opportunities { get; private set; }
        /// <summary>The products opportunities are sold with (the Product table).</summary>
        public Opportunities.ProductManager Products { get; private set; }
        public Activities.ActivityManager Activities { get; private set; }
        public Users.UserManager Users { get; private set; }
        public Roles.RoleManager Roles { get; private set; }
        public CalendarDelegates.CalendarDelegateManager CalendarDelegates { get; private set; }
        public SupplementalFiles.SupplementalFileManager SupplementalFileManager { get; private set; }
        /// <summary>Lookups of records by criteria.</summary>
        public Lookups.LookupManager Lookups { get; private set; }
        public PickLists.PickListManager PickLists { get; private set; }
        /// <summary>The custom tables of the database.</summary>
        public CustomEntities.CustomEntityDescriptorManager CustomEntities { get; private set; }
        /// <summary>The notes of the database.</summary>
        public Notes.NoteManager Notes { get; private set; }
        public Histories.HistoryManager Histories { get; private set; }
        public ActivityResources.ActivityResourceManager ActivityResources { get; private set; }
        /// <summary>The logged-on user's preferences.</summary>
        public PreferenceManager Preferences { get; private set; }
        /// <summary>The schema's fields (define, refresh).</summary>
        public Database.FieldDescriptorManager Fields { get; private set; }
        /// <summary>The database lock that schema changes take.</summary>
        public Database.DatabaseManager Database { get; private set; }
        public Database.ActDatabase ActDatabase { get; private set; }
        public Features.FeatureManager Features { get; private set; }

        /// <summary>The name of the database logged on to (the data file's name).</summary>
        public string CurrentDatabase { get; private set; }

        /// <summary>The OLE DB connection strings of ACT!'s two providers, naming the data file and user logged on to.</summary>
        public string CurrentACTOLEDB
        {
            get { return IsLoggedOn ? "Provider=ACTOLEDB.2;Data Source=" + databaseFile + ";User ID=" + CurrentUser.Name + ";Password=" : string.Empty; }
        }

        public string CurrentACTOLEDB2
        {
            get { return IsLoggedOn ? "Provider=ACTOLEDB2.1;Data Source=" + databaseFile + ";User ID=" + CurrentUser.Name + ";Password=" : string.Empty; }
        }

        private string databaseFile;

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
            this.databaseFile = databaseFile;
            Contacts = new Contacts.ContactManager(this);
            Companies = new Companies.CompanyManager(this);
            Groups = new Groups.GroupManager(this);
            Opportunities = new Opportunities.OpportunityManager(this);
            Products = new Opportunities.ProductManager(this);
            Activities = new Activities.ActivityManager(this);
            Users = new Users.UserManager(this);
            Roles = new Roles.RoleManager();
            CalendarDelegates = new CalendarDelegates.CalendarDelegateManager(this);
            SupplementalFileManager = new SupplementalFiles.SupplementalFileManager(databaseFile);
            Lookups = new Lookups.LookupManager(this);
            PickLists = new PickLists.PickListManager(this);
            CustomEntities = new CustomEntities.CustomEntityDescriptorManager(this);
            Notes = new Notes.NoteManager(this);
            Histories = new Histories.HistoryManager(this);
            ActivityResources = new ActivityResources.ActivityResourceManager(this);
            Preferences = new PreferenceManager(this);
            Fields = new Database.FieldDescriptorManager(this);
            Database = new Database.DatabaseManager();
            ActDatabase = new Database.ActDatabase(CurrentDatabase);
            Features = new Features.FeatureManager(this);
        }

        public void LogOff()
        {
            Store = null;
            CurrentUser = null;
        }
    }
}
