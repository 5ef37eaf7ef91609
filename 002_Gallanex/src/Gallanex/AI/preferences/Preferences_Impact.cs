/*
 * Keeps name/value preferences in Impact.Config.xml under a preference folder and derives
 * per-database subfolders below that folder. The constructor sets the folders and the database
 * name, which creates their directories, and then loads the file. Because the file path is built
 * from the preference folder, an empty folder makes construction throw. The values live in one
 * DataTable keyed by name: GetValue reads it, and SetValue changes it and rewrites the whole file
 * only when a value actually changes, waiting briefly while the file appears locked.
 */
using System;
using System.Data;
using System.Drawing;
using System.IO;

namespace Gallanex.AI.preferences
{
    public class Preferences_Impact
    {
        /// <summary>
        /// Name of the single table in the file. Its PreferenceName column is the lookup key for
        /// every read and write.
        /// </summary>
        private const string ConfigTableName = "ConfigDataSet";
        private const string PowerNotesTableName = "PowerNotes";

        private string _preferenceFolder = string.Empty;
        private string _preferenceFolderShared = string.Empty;
        private string _currentDatabaseName = string.Empty;

        private Color _formulaFieldActiveBackground = Color.LightYellow;
        private Color _formulaResultsActiveBackground = Color.LightGreen;
        private Color _formulaFieldNonActiveBackground = Color.WhiteSmoke;
        private Color _formulaResultsNonActiveBackground = Color.WhiteSmoke;
        /// <summary>
        /// In-memory copy of the config file. Each SetValue that changes a row writes the whole set
        /// back to disk.
        /// </summary>
        private readonly DataSet oDataSetConfig = new DataSet();
        private readonly DataSet oDataSetACTForms = new DataSet();
        /// <summary>
        /// Set whenever the config file has to be created or recreated.
        /// </summary>
        private bool lFirstTimeCreatingPreferences = false;


     
        /// <summary>
        /// Null arguments become empty strings. The property assignments come before loading
        /// because ConfigFilename is built from PreferenceFolder, and CurrentDatabaseName's setter
        /// needs PreferenceFolder to create the database folder.
        /// </summary>
        public Preferences_Impact(string preferenceFolder, string preferenceFolderShared, string currentDatabaseName)
        {
            PreferenceFolder = preferenceFolder ?? string.Empty;
            PreferenceFolderShared = preferenceFolderShared ?? string.Empty;
            CurrentDatabaseName = currentDatabaseName ?? string.Empty;
            InitializeConfigDataSet();
        }

        /// <summary>
        /// Returns the current user's roaming application-data folder.
        /// </summary>
        public static string GetPreferencePath()
        {
             return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);
           
        }

        /// <summary>
        /// Loads the config file, creating it first if it is absent. If reading fails, for example
        /// because the XML is corrupt or lacks the table or key column, the file is deleted and
        /// recreated with only SharedPreferences = FALSE, so every stored preference is lost.
        /// </summary>
        private void InitializeConfigDataSet()
        {
            if (string.IsNullOrWhiteSpace(ConfigFilename))
            {
                throw new InvalidOperationException("The configuration filename has not been initialized.");
            }

            string directoryName = Path.GetDirectoryName(ConfigFilename);

            if (!string.IsNullOrWhiteSpace(directoryName))
            {
                // Creates any missing parent folders, since the file cannot be written without
                // them.
                Directory.CreateDirectory(directoryName);
            }

            if (!File.Exists(ConfigFilename))
            {
                lFirstTimeCreatingPreferences = true;
                CreateConfigXmlFile(ConfigFilename);
            }

            try
            {
                oDataSetConfig.Clear();

                oDataSetConfig.ReadXml(ConfigFilename, XmlReadMode.ReadSchema);

                SetConfigPrimaryKey();
            }
            catch
            {
                // Discards any rows a partial read may have loaded before the fresh file is read.
                oDataSetConfig.Clear();

                if (File.Exists(ConfigFilename))
                {
                    File.Delete(ConfigFilename);
                }

                lFirstTimeCreatingPreferences = true;
                CreateConfigXmlFile(ConfigFilename);

                // A failure in this second read is not caught and propagates out of the
                // constructor.
                oDataSetConfig.ReadXml(ConfigFilename, XmlReadMode.ReadSchema);

                SetConfigPrimaryKey();
            }
        }

        /// <summary>
        /// Rows.Find in GetValue and SetValue needs a primary key, and this key makes each name map
        /// to one row. A duplicate name in the file makes this assignment throw, which sends the
        /// first load into the recreate path.
        /// </summary>
        private void SetConfigPrimaryKey()
        {
            DataTable configTable = oDataSetConfig.Tables[ConfigTableName];

            if (configTable is null)
            {
                throw new InvalidOperationException(
                    "The configuration table 'ConfigDataSet' was not found.");
            }

            DataColumn primaryKeyColumn = configTable.Columns["PreferenceName"];

            if (primaryKeyColumn is null)
            {
                throw new InvalidOperationException(
                    "The PreferenceName column was not found.");
            }

            configTable.PrimaryKey = new DataColumn[] { primaryKeyColumn };
        }

        /// <summary>
        /// Writes a fresh file holding the table schema and one row. WriteSchema lets ReadXml with
        /// ReadSchema rebuild the columns and their types. The auto-increment id column is not the
        /// key; lookups use PreferenceName.
        /// </summary>
        private static void CreateConfigXmlFile(string configFileName)
        {
            using DataSet dataSet = new DataSet();

            DataTable table = new DataTable(ConfigTableName);

            DataColumn idColumn = table.Columns.Add("id", typeof(int));
            idColumn.AutoIncrement = true;

            table.Columns.Add("PreferenceName", typeof(string));
            table.Columns.Add("PreferenceValue", typeof(string));
            table.PrimaryKey = new DataColumn[] { table.Columns["PreferenceName"] };

            DataRow row = table.NewRow();

            row["PreferenceName"] = "SharedPreferences";
            row["PreferenceValue"] = "FALSE";

            table.Rows.Add(row);

            dataSet.Tables.Add(table);
            dataSet.WriteXml(configFileName, XmlWriteMode.WriteSchema);
        }

        /// <summary>
        /// Reads as true only when the stored text is TRUE in any casing, and a missing value reads
        /// as false. The setter writes TRUE or FALSE through SetValue, so the file is saved
        /// whenever the value changes.
        /// </summary>
        public bool SharedPreferences
        {
            get
            {
                return string.Equals(
                    GetValue("SharedPreferences"),
                    "TRUE",
                    StringComparison.OrdinalIgnoreCase);
            }

            set
            {
                SetValue("SharedPreferences", value ? "TRUE" : "FALSE");
            }
        }

        /// <summary>
        /// The getter ends in a directory separator unless the folder is empty. The setter creates
        /// the folder immediately.
        /// </summary>
        public string PreferenceFolder
        {
            get
            {
                if (string.IsNullOrWhiteSpace(_preferenceFolder))
                {
                    return string.Empty;
                }

                return EnsureTrailingDirectorySeparator(_preferenceFolder);
            }

            set
            {
                _preferenceFolder = value ?? string.Empty;

                try
                {
                    if (!string.IsNullOrWhiteSpace(_preferenceFolder))
                    {
                        Directory.CreateDirectory(_preferenceFolder);

                    }
                }
                catch (Exception ex)
                {
                    throw ex;
                }
            }
        }

        public string PreferenceFolderShared
        {
            get
            {
                if (string.IsNullOrWhiteSpace(_preferenceFolderShared))
                {
                    return string.Empty;
                }

                return EnsureTrailingDirectorySeparator(_preferenceFolderShared);
            }

            // Unlike PreferenceFolder, this setter creates no directory.
            set
            {
                _preferenceFolderShared = value ?? string.Empty;
               
            }
        }

        public string CurrentDatabaseName
        {
            get
            {
                return _currentDatabaseName;
            }

            // Reading CurrentDatabaseFolder creates the folders as a side effect. That step is
            // skipped while PreferenceFolder is empty.
            set
            {
                _currentDatabaseName = value ?? string.Empty;


                if (!string.IsNullOrWhiteSpace(PreferenceFolder))
                {
                    Directory.CreateDirectory(CurrentDatabaseFolder);
                }
            }
        }

        /// <summary>
        /// The getter creates directories as a side effect. For example, a folder of C:\Prefs\ with
        /// database Sales gives C:\Prefs\CurrentDatabase\Sales\, and with no database name it gives
        /// C:\Prefs\CurrentDatabase\.
        /// </summary>
        public string CurrentDatabaseFolder
        {
            get
            {
                if (string.IsNullOrWhiteSpace(PreferenceFolder))
                {
                    return string.Empty;
                }

                string mainFolder = Path.Combine(PreferenceFolder, "CurrentDatabase");
             

                Directory.CreateDirectory(mainFolder);

                if (string.IsNullOrWhiteSpace(CurrentDatabaseName))
                {
                    return EnsureTrailingDirectorySeparator(mainFolder);
                }

                string databaseFolder = Path.Combine(
                    mainFolder,
                    CurrentDatabaseName);

                Directory.CreateDirectory(databaseFolder);

                return EnsureTrailingDirectorySeparator(databaseFolder);
            }
        }

        /// <summary>
        /// Empty while PreferenceFolder is empty, which is the condition the load and save checks
        /// test for.
        /// </summary>
        public string ConfigFilename
        {
            get
            {
                if (string.IsNullOrWhiteSpace(PreferenceFolder))
                {
                    return string.Empty;
                }

                return Path.Combine(PreferenceFolder, "Impact.Config.xml");
            }
        }

        /// <summary>
        /// Returns a per-entity subfolder under the current database folder, created on demand. If
        /// PreferenceFolder is empty, the base is empty and the result is relative to the working
        /// directory.
        /// </summary>
        public string GetPreferenceFolderLocal(string entityName)
        {
            if (string.IsNullOrWhiteSpace(entityName))
            {
                throw new ArgumentException(
                    "Entity name cannot be empty.",
                    nameof(entityName));
            }

            string folder = Path.Combine(CurrentDatabaseFolder, entityName);

            Directory.CreateDirectory(folder);

            return EnsureTrailingDirectorySeparator(folder);
        }

        [System.Diagnostics.DebuggerStepThrough]
        public string GetValue(string attributeName)
        {
            try
            {
                if (string.IsNullOrWhiteSpace(attributeName))
                {
                    return string.Empty;
                }

                DataTable table = GetConfigTable();

                DataRow row = table.Rows.Find(attributeName.Trim());

                if (row is null || row["PreferenceValue"] == DBNull.Value)
                {
                    return string.Empty;
                }

                return Convert.ToString(row["PreferenceValue"]) ?? string.Empty;
            }
            catch(Exception ex)
            {
                throw ex;
            }
            
        }

        [System.Diagnostics.DebuggerStepThrough]
        public string SetValue(string attributeName, string value)
        {

            if (string.IsNullOrWhiteSpace(attributeName))
            {
                return string.Empty;
            }

            value ??= string.Empty;

            bool changed = false;

            try
            {

                DataTable table = GetConfigTable();

                string key = attributeName.Trim();

                DataRow row = table.Rows.Find(key);

                if (row is null)
                {
                    DataRow newRow = table.NewRow();

                    newRow["PreferenceName"] = key;
                    newRow["PreferenceValue"] = value;

                    table.Rows.Add(newRow);
                    changed = true;
                }
                else
                {
                    object currentValue = row["PreferenceValue"];

                    string currentText =
                        currentValue == DBNull.Value
                            ? string.Empty
                            : Convert.ToString(currentValue) ?? string.Empty;

                    if (!string.Equals(
                        currentText,
                        value,
                        StringComparison.Ordinal))
                    {
                        row["PreferenceValue"] = value;
                        changed = true;
                    }
                }

                if (changed)
                {
                    SaveConfigDataSet();
                }

                return value;
            }
            catch (Exception ex)
            {
                //Retry logic:
                System.Threading.Thread.Sleep(1000);

                // After any failure, waits one second and tries the save again. If that save also
                // fails, its exception replaces the first one.
                try
                {
                    SaveConfigDataSet();
                }
                catch (Exception rx)
                {
                    throw rx;
                }

                // Only a failed save is made good by the retry; an error before the save is passed on.
                if (!changed)
                    throw ex;

                return value;
            }
        }

        private DataTable GetConfigTable()
        {
            DataTable table = oDataSetConfig.Tables[ConfigTableName];

            if (table is null)
            {
                throw new InvalidOperationException(
                    "The configuration table 'ConfigDataSet' has not been initialized.");
            }

            return table;
        }

        /// <summary>
        /// While the file looks locked, polls up to 11 times at 100 ms intervals (about 1.1 s),
        /// then writes regardless. If the file is still locked, WriteXml throws to the caller.
        /// </summary>
        private void SaveConfigDataSet()
        {
            if (string.IsNullOrWhiteSpace(ConfigFilename))
            {
                throw new InvalidOperationException(
                    "The configuration filename has not been initialized.");
            }

            int count = 0;

            while (FileInUse(ConfigFilename))
            {

                System.Threading.Thread.Sleep(100);

                count++;

                if (count > 10)
                {
                    break;
                }

            }

            oDataSetConfig.WriteXml(ConfigFilename, XmlWriteMode.WriteSchema);
        }

        /// <summary>
        /// Tries to open the file for read and write while letting others share it, and an I/O or
        /// access error counts as in use. A blank name or missing file counts as free, while a
        /// read-only file reports as in use.
        /// </summary>
        public static bool FileInUse(string fileName)
        {
            if (string.IsNullOrWhiteSpace(fileName))
            {
                return false;
            }

            if (!File.Exists(fileName))
            {
                return false;
            }

            try
            {
                using FileStream stream = new FileStream(
                    fileName,
                    FileMode.Open,
                    FileAccess.ReadWrite,
                    FileShare.ReadWrite);

                return false;
            }
            catch (IOException)
            {
                return true;
            }
            catch (UnauthorizedAccessException)
            {
                return true;
            }
        }

        /// <summary>
        /// Appends the platform separator unless the path already ends in either separator. For
        /// example, C:\Prefs becomes C:\Prefs\ on Windows, and C:/Prefs/ is returned unchanged.
        /// </summary>
        private static string EnsureTrailingDirectorySeparator(string path)
        {
            if (string.IsNullOrEmpty(path))
            {
                return string.Empty;
            }

            if (path.EndsWith(Path.DirectorySeparatorChar.ToString(), StringComparison.Ordinal)
                || path.EndsWith(Path.AltDirectorySeparatorChar.ToString(), StringComparison.Ordinal))
            {
                return path;
            }

            return path + Path.DirectorySeparatorChar;
        }

        
    }
}
