// Stands in for the database description behind ActFramework.ActDatabase. The stand-in's database is
// its local data file: a main database, never a synchronising subscriber (remote copy).
namespace Act.Framework.Database
{
    public class ActDatabase
    {
        private readonly string name;

        private readonly string path;

        internal ActDatabase(string name) { this.name = name; }

        internal ActDatabase(string name, string path) { this.name = name; this.path = path; }

        /// <summary>The full path of the database file that was opened.</summary>
        public string DatabasePath { get { return path; } }

        /// <summary>The database's name (the data file's name).</summary>
        public string Name { get { return name; } }

        /// <summary>The culture the database was opened in (the stand-in's data file keeps no culture of its own).</summary>
        public System.Globalization.CultureInfo Culture { get; } = System.Globalization.CultureInfo.CurrentCulture;

        /// <summary>False: the data file is the main database, not a remote copy.</summary>
        public bool IsSubscriber { get { return false; } }

        /// <summary>The version of the database's schema (the stand-in's data file has the layout of ACT! 20).</summary>
        public string SchemaVersion { get { return "20.0.0.0"; } }
    }
}
