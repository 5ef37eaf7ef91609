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
        /// <summary>The activity series templates.</summary>
        public global::Act.Framework.ActivitySeries.ActivitySeriesManager ActivitySeries { get; private set; }
        public SupplementalFiles.SupplementalFileManager SupplementalFileManager { get; private set; }
        /// <summary>Lookups of records by criteria.</summary>
        public Lookups.LookupManager Lookups { get; private set; }
        public PickLists.PickListManager PickLists { get; private set; }
        /// <summary>The custom tables of the database.</summary>
        public CustomEntities.CustomEntityDescriptorManager CustomEntities { get; private set; }
        /// <summary>The notes of the database.</summary>
        public Notes.NoteManager Notes { get; private set; }
        public Histories.HistoryManager Histories { get; private set; }
        public Associations.AssociationManager Associations { get; private set; }
        public ActivityResources.ActivityResourceManager ActivityResources { get; private set; }
        /// <summary>The teams of users (calendar teams).</summary>
        public Teams.TeamManager Teams { get; private set; }

        /// <summary>The number of users the licence allows: the stand-in's licence allows every user of its database.</summary>
        public int GetAllowedUserCount(bool refresh) { return Users == null ? 0 : Users.Users.Length; }
        /// <summary>The edition that runs (see LicenseManager).</summary>
        public Licensing.LicenseManager LicenseManager { get; } = new Licensing.LicenseManager();
        /// <summary>The logged-on user's preferences.</summary>
        public PreferenceManager Preferences { get; private set; }
        /// <summary>The schema's fields (define, refresh).</summary>
        public Database.FieldDescriptorManager Fields { get; private set; }
        /// <summary>The database lock that schema changes take.</summary>
        public Database.DatabaseManager Database { get; private set; }
        public Database.ActDatabase ActDatabase { get; private set; }
        /// <summary>The contacts of the framework's current lookup: the stand-in's framework keeps no lookup of its own
        /// (the main window's is ActApplicationState.CurrentContactList), so all contacts.</summary>
        public Contacts.ContactList CurrentLookupContactList { get { return Contacts == null ? null : Contacts.GetContacts(null); } }

        /// <summary>The sales processes and their stages.</summary>
        public Opportunities.StageManager StageManager { get { return Store == null ? null : new Opportunities.StageManager(this); } }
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

        /// <summary>Writes a backup of the database (the data file, GZip-compressed unless compression is None; with
        /// DatabaseBackupType.Full, the files of its Attachments folder follow it as a copy in a folder beside the backup).
        /// The stand-in does not encrypt: a password is not applied.</summary>
        public void BackupDatabase(string backupFile, string password, SupplementalFiles.CompressionType compression,
            SupplementalFiles.SupplementalFileManager.ProgressEventHandler progress, Act.Framework.Database.DatabaseBackupType backupType)
        {
            if (!IsLoggedOn) throw new InvalidOperationException("No database is open.");
            if (progress != null) progress(new SupplementalFiles.ProgressInfoEventArgs(0, "Backing up " + CurrentDatabase));
            Store.Save();
            string dir = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(backupFile));
            System.IO.Directory.CreateDirectory(dir);
            if (compression == SupplementalFiles.CompressionType.None)
                System.IO.File.Copy(databaseFile, backupFile, true);
            else
                using (System.IO.FileStream input = System.IO.File.OpenRead(databaseFile))
                using (System.IO.FileStream output = System.IO.File.Create(backupFile))
                using (System.IO.Compression.GZipStream zip = new System.IO.Compression.GZipStream(output,
                    compression == SupplementalFiles.CompressionType.Maximum ? System.IO.Compression.CompressionLevel.Optimal : System.IO.Compression.CompressionLevel.Fastest))
                    input.CopyTo(zip);
            if (backupType == Act.Framework.Database.DatabaseBackupType.Full && System.IO.Directory.Exists(SupplementalFileManager.Attachments.Path))
            {
                string target = System.IO.Path.Combine(dir, System.IO.Path.GetFileNameWithoutExtension(backupFile) + "-Attachments");
                System.IO.Directory.CreateDirectory(target);
                foreach (string f in System.IO.Directory.GetFiles(SupplementalFileManager.Attachments.Path))
                    System.IO.File.Copy(f, System.IO.Path.Combine(target, System.IO.Path.GetFileName(f)), true);
            }
            if (progress != null) progress(new SupplementalFiles.ProgressInfoEventArgs(100, "Backup complete"));
        }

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
            store.CurrentUserID = user.ID;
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
            ActivitySeries = new global::Act.Framework.ActivitySeries.ActivitySeriesManager();
            SupplementalFileManager = new SupplementalFiles.SupplementalFileManager(databaseFile);
            Lookups = new Lookups.LookupManager(this);
            PickLists = new PickLists.PickListManager(this);
            CustomEntities = new CustomEntities.CustomEntityDescriptorManager(this);
            Notes = new Notes.NoteManager(this);
            Histories = new Histories.HistoryManager(this);
            Associations = new Associations.AssociationManager(this);
            ActivityResources = new ActivityResources.ActivityResourceManager(this);
            Teams = new Teams.TeamManager(this);
            Preferences = new PreferenceManager(this);
            Fields = new Database.FieldDescriptorManager(this);
            Database = new Database.DatabaseManager();
            ActDatabase = new Database.ActDatabase(CurrentDatabase, databaseFile);
            Features = new Features.FeatureManager(this);
        }

        public void LogOff()
        {
            Store = null;
            CurrentUser = null;
        }
    }
}
