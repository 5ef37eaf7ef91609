/*
 * Keeps a name/value preference table in an XML file with an embedded schema, and also handles
 * per-layout timer XML files and images embedded in the assembly. The constructor works out the
 * local and shared folders, creating each one on disk as its path is assigned, and builds file
 * paths from them. It then loads the config file into one in-memory DataSet, recreating the file
 * with a default row if it is missing or unreadable. GetValue reads only that in-memory table.
 * SetValue changes the table and rewrites the whole file, first waiting briefly if another process
 * has the file open. Timer files are separate DataSets that callers load, change and save
 * themselves.
 */
using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;

public class PreferencesAI
{
    /// <summary>
    /// The config table is looked up by this name first. GetConfigTable and SetConfigPrimaryKey
    /// fall back to the first table, so a file whose table has another name still loads.
    /// </summary>
    private const string ConfigTableName = "ConfigDataSet";
    private const string PromptFileName = "ai_Prompt_Contact.xml";
    private const string ConfigFilename = "ai_Config.xml";
    protected const string ConfigFilenamePulse = "ai_Pulse_Config.xml";
    private const string ReportFilename = "Ai_Reports_Properties.xml";
    private const string FolderUser = "Gallanex Impact Ai";
    private const string FolderLayouts = "Layouts";
    private const string FolderReports = "Reports";
    /// <summary>
    /// Added to a layout name unless the name already ends with it, compared without regard to
    /// case.
    /// </summary>
    private const string TimerExtension = ".timer";

    /// <summary>
    /// The only in-memory copy of the preferences. It is read from disk only during construction,
    /// so later outside edits to the file are not seen, and the next SetValue that changes
    /// something writes this copy over them.
    /// </summary>
    private readonly DataSet oDataSetConfig = new DataSet();
    /// <summary>
    /// The folder backing fields hold paths without a trailing separator; the public getters add
    /// one.
    /// </summary>
    private string _preferenceFolderUser = string.Empty;
    private string _preferenceFolderAct = string.Empty;
    private string _preferenceFolderReports = string.Empty;
    private string _preferenceFolderLayouts = string.Empty;

    /// <summary>
    /// Assigning this property has a side effect: the directory is created on disk. A blank value
    /// is stored as empty and no directory is created.
    /// </summary>
    public string PreferenceFolderUser
    {
        get => EnsureTrailingSlash(_preferenceFolderUser);
        private set => _preferenceFolderUser = EnsureDirectory(value);
    }

    public string PreferenceFolderAct
    {
        get => EnsureTrailingSlash(_preferenceFolderAct);
        private set => _preferenceFolderAct = EnsureDirectory(value);
    }

    /// <summary>
    /// Same pattern as PreferenceFolderUser. The value is combined with PromptFileName in the
    /// constructor.
    /// </summary>
    public string PreferenceFolderActLayouts
    {
        get => EnsureTrailingSlash(_preferenceFolderLayouts);
        private set => _preferenceFolderLayouts = EnsureDirectory(value);
    }

    /// <summary>
    /// Same pattern. The value is combined with ReportFilename in the constructor.
    /// </summary>
    public string PreferenceFolderActReports
    {
        get => EnsureTrailingSlash(_preferenceFolderReports);
        private set => _preferenceFolderReports = EnsureDirectory(value);
    }

    /// <summary>
    /// Full path of the preferences XML inside the user folder. It is set once by the constructor,
    /// before the file is loaded.
    /// </summary>
    public string PreferenceConfigFile { get; private set; }

    public string PromptFileNameAndPath { get; private set; }

    public string ReportPropertiesFilename { get; private set; }

    /// <summary>
    /// Never null; it is empty when no database name is given.
    /// </summary>
    public string CurrentDatabaseName { get; private set; }

    /// <summary>
    /// Leaves the database name empty.
    /// </summary>
    public PreferencesAI(
        string preferenceFolderLocal,
        string preferenceFolderShared)
        : this(preferenceFolderLocal, preferenceFolderShared, string.Empty)
    {
    }

    /// <summary>
    /// Uses the default config file name.
    /// </summary>
    public PreferencesAI(
        string preferenceFolderLocal,
        string preferenceFolderShared,
        string currentDatabaseName)
        : this(preferenceFolderLocal, preferenceFolderShared, currentDatabaseName, ConfigFilename)
    {
    }

    /// <summary>
    /// Lets a derived class choose a different config file name. Because Path.Combine returns its
    /// second argument unchanged when that argument is rooted, an absolute name here bypasses the
    /// user folder.
    /// </summary>
    protected PreferencesAI(
        string preferenceFolderLocal,
        string preferenceFolderShared,
        string currentDatabaseName,
        string configFilename)
    {
        // A blank local root falls back to the roaming application-data folder.
        if (string.IsNullOrWhiteSpace(preferenceFolderLocal))
        {
            preferenceFolderLocal = GetPreferencePath();
        }

        // A blank shared root reuses the local root. Example: with local "C:\P" and shared blank,
        // Act is "C:\P", layouts is "C:\P\Layouts", and the user folder is "C:\P\Gallanex Impact
        // Ai".
        if (string.IsNullOrWhiteSpace(preferenceFolderShared))
        {
            preferenceFolderShared = preferenceFolderLocal;
        }

        CurrentDatabaseName = currentDatabaseName ?? string.Empty;

        // The folder properties must be set before the file paths below, which read their getters.
        // Each assignment also creates its directory.
        PreferenceFolderUser = Path.Combine(preferenceFolderLocal, FolderUser);
        PreferenceFolderAct = preferenceFolderShared;
        PreferenceFolderActLayouts = Path.Combine(preferenceFolderShared, FolderLayouts);
        PreferenceFolderActReports = Path.Combine(preferenceFolderShared, FolderReports);

        PromptFileNameAndPath = Path.Combine(PreferenceFolderActLayouts, PromptFileName);
        ReportPropertiesFilename = Path.Combine(PreferenceFolderActReports, ReportFilename);

        PreferenceConfigFile = Path.Combine(PreferenceFolderUser, configFilename);

        // Must run last, because it reads PreferenceConfigFile.
        InitializeConfigDataSet();
    }

    public static string GetPreferencePath()
    {
        return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);
    }

    /// <summary>
    /// Any failure while loading deletes the file and writes a fresh default, so all stored
    /// preferences are lost. Failures include bad XML, a missing table or PreferenceName column,
    /// and duplicate names. If the second load also fails, the exception escapes the constructor.
    /// </summary>
    private void InitializeConfigDataSet()
    {
        if (!File.Exists(PreferenceConfigFile))
        {
            CreateConfigXMlFile(PreferenceConfigFile);
        }

        try
        {
            LoadConfigDataSet();
        }
        catch
        {
            if (File.Exists(PreferenceConfigFile))
            {
                File.Delete(PreferenceConfigFile);
            }

            CreateConfigXMlFile(PreferenceConfigFile);
            LoadConfigDataSet();
        }
    }

    /// <summary>
    /// ReadSchema uses the inline schema that WriteXml saved, so the column types come back as
    /// written instead of being inferred as strings.
    /// </summary>
    private void LoadConfigDataSet()
    {
        oDataSetConfig.Clear();
        oDataSetConfig.ReadXml(PreferenceConfigFile, XmlReadMode.ReadSchema);
        SetConfigPrimaryKey();
    }

    /// <summary>
    /// Rows.Find in GetValue and SetValue needs a primary key, so it is set on PreferenceName
    /// whatever the file's schema says. Setting it throws if names repeat or are null, and that
    /// sends construction into the reset path.
    /// </summary>
    private void SetConfigPrimaryKey()
    {
        var table = oDataSetConfig.Tables[ConfigTableName];
        if (table == null && oDataSetConfig.Tables.Count > 0)
        {
            table = oDataSetConfig.Tables[0];
        }

        if (table == null)
        {
            throw new InvalidOperationException("The preferences configuration table was not found.");
        }

        var column = table.Columns[ "PreferenceName"];
        if (column == null)
        {
            throw new InvalidOperationException("The PreferenceName column was not found.");
        }

        table.PrimaryKey = new[] { column };
    }

    /// <summary>
    /// Overwrites any file already at the path and creates the parent directory if needed. It does
    /// not touch the in-memory DataSet, so calling it on the live config path has no effect until
    /// the next load.
    /// </summary>
    public void CreateConfigXMlFile(string configFileNameAndPath)
    {
        if (string.IsNullOrWhiteSpace(configFileNameAndPath))
        {
            throw new ArgumentException("The configuration file path cannot be blank.", nameof(configFileNameAndPath));
        }

        var directory = Path.GetDirectoryName(configFileNameAndPath);
        if (!string.IsNullOrWhiteSpace(directory))
        {
            Directory.CreateDirectory(directory);
        }

        using (var dataSet = new DataSet())
        {
            var table = new DataTable(ConfigTableName);

            // This auto-increment id is not the key. Lookups go through PreferenceName only.
            var idColumn = table.Columns.Add("id", typeof(int));
            idColumn.AutoIncrement = true;

            table.Columns.Add("PreferenceName", typeof(string));
            table.Columns.Add("PreferenceValue", typeof(string));

            // Keying on the name keeps it unique. Under DataTable's default CaseSensitive = false,
            // both the uniqueness check and Find ignore case.
            table.PrimaryKey = new[] { table.Columns["PreferenceName"] };

            // The seed row means a new or reset file reads MasterSwitch as "TRUE".
            var row = table.NewRow();
            row["PreferenceName"] = "MasterSwitch";
            row["PreferenceValue"] = "TRUE";
            table.Rows.Add(row);

            dataSet.Tables.Add(table);
            dataSet.WriteXml(configFileNameAndPath, XmlWriteMode.WriteSchema);
        }
    }

    [System.Diagnostics.DebuggerStepThrough]
    public string GetValue(string attributeName)
    {
        return GetValue(attributeName, string.Empty);
    }

    [System.Diagnostics.DebuggerStepThrough]
    public string GetValue(string attributeName, string defaultValue)
    {
        // A blank name returns the default without any lookup. Other names are trimmed, so "
        // MasterSwitch " finds "MasterSwitch".
        if (string.IsNullOrWhiteSpace(attributeName))
        {
            return defaultValue;
        }

        try
        {
            var table = GetConfigTable();
            var row = table.Rows.Find(attributeName.Trim());

            // A stored empty or whitespace value is treated the same as a missing one. Example:
            // after SetValue("X", ""), GetValue("X", "5") returns "5".
            if (row == null || row["PreferenceValue"] == DBNull.Value)
            {
                return defaultValue;
            }

            var value = Convert.ToString(row["PreferenceValue"]);
            return string.IsNullOrWhiteSpace(value) ? defaultValue : value;
        }
        catch
        {
            return defaultValue;
        }
    }

    [System.Diagnostics.DebuggerStepThrough]
    public string SetValue(string attributeName, string value)
    {
        if (string.IsNullOrWhiteSpace(attributeName))
        {
            throw new ArgumentException("The preference name cannot be blank.", nameof(attributeName));
        }

        var table = GetConfigTable();
        var cleanAttributeName = attributeName.Trim();
        var row = table.Rows.Find(cleanAttributeName);
        var rowChanged = false;

        if (row == null)
        {
            row = table.NewRow();
            row["PreferenceName"] = cleanAttributeName;
            // A null value is stored as an empty string, never as DBNull.
            row["PreferenceValue"] = value ?? string.Empty;
            table.Rows.Add(row);
            rowChanged = true;
        }
        else
        {
            var currentValue = row["PreferenceValue"] == DBNull.Value
                ? string.Empty
                : Convert.ToString(row["PreferenceValue"]);

            var newValue = value ?? string.Empty;

            // The comparison is ordinal, so a change only in letter case still counts as a change
            // and is saved.
            if (!string.Equals(currentValue, newValue, StringComparison.Ordinal))
            {
                row["PreferenceValue"] = newValue;
                rowChanged = true;
            }
        }

        // The disk is written only when a row was added or changed, and the whole DataSet is
        // rewritten. If saving throws, the change stays in memory even though the file does not
        // have it.
        if (rowChanged)
        {
            SaveConfigDataSet();
        }

        return value;
    }

    /// <summary>
    /// Uses the same fallback as SetConfigPrimaryKey. Here a missing table throws, and GetValue
    /// catches that while SetValue lets it propagate.
    /// </summary>
    private DataTable GetConfigTable()
    {
        var table = oDataSetConfig.Tables[ConfigTableName];
        if (table == null && oDataSetConfig.Tables.Count > 0)
        {
            table = oDataSetConfig.Tables[0];
        }

        if (table == null)
        {
            throw new InvalidOperationException("The preferences configuration table is not loaded.");
        }

        return table;
    }

    /// <summary>
    /// Polls the lock every 100 ms. The counter passes 10 on the eleventh sleep, so it gives up
    /// with an IOException after about 1.1 seconds.
    /// </summary>
    private void SaveConfigDataSet()
    {
        var retryCount = 0;

        while (FileInUse(PreferenceConfigFile))
        {
            Thread.Sleep(100);
            retryCount++;

            if (retryCount > 10)
            {
                throw new IOException("The preference file is currently in use: " + PreferenceConfigFile);
            }
        }

        oDataSetConfig.WriteXml(PreferenceConfigFile, XmlWriteMode.WriteSchema);
    }

    /// <summary>
    /// The layout name is used directly as a file path, and a relative name resolves against the
    /// process's current directory. Example: "Sales" becomes "Sales.timer", while "Sales.TIMER" is
    /// kept as is. A missing file is created with an empty Automation table.
    /// </summary>
    public DataSet GetTimerDataSet(string currentLayoutName)
    {
        if (string.IsNullOrWhiteSpace(currentLayoutName))
        {
            throw new ArgumentException("Current layout name cannot be blank.", nameof(currentLayoutName));
        }

        var timerFileName = currentLayoutName.EndsWith(TimerExtension, StringComparison.OrdinalIgnoreCase)
            ? currentLayoutName
            : currentLayoutName + TimerExtension;

        if (!File.Exists(timerFileName))
        {
            return CreateTimerDataset(timerFileName);
        }

        return LoadTimerDataSet(timerFileName);
    }

    /// <summary>
    /// If the file is gone by the time it is read, this returns a DataSet with no tables instead of
    /// throwing.
    /// </summary>
    private DataSet LoadTimerDataSet(string fileNameAndPath)
    {
        if (string.IsNullOrWhiteSpace(fileNameAndPath))
        {
            throw new ArgumentException("Timer file path cannot be blank.", nameof(fileNameAndPath));
        }

        var dataSet = new DataSet();

        if (File.Exists(fileNameAndPath))
        {
            dataSet.ReadXml(fileNameAndPath, XmlReadMode.ReadSchema);
        }

        return dataSet;
    }

    /// <summary>
    /// Creates the target directory, waits for the lock with the same 100 ms × 10 limit as the
    /// config save, then overwrites the file with its schema so LoadTimerDataSet can restore the
    /// column types.
    /// </summary>
    public void SaveTimerDataSet(DataSet dataSet, string fileNameAndPath)
    {
        if (dataSet == null)
        {
            throw new ArgumentNullException(nameof(dataSet));
        }

        if (string.IsNullOrWhiteSpace(fileNameAndPath))
        {
            throw new ArgumentException("File name and path cannot be blank.", nameof(fileNameAndPath));
        }

        var directory = Path.GetDirectoryName(fileNameAndPath);
        if (!string.IsNullOrWhiteSpace(directory))
        {
            Directory.CreateDirectory(directory);
        }

        var retryCount = 0;

        while (File.Exists(fileNameAndPath) && FileInUse(fileNameAndPath))
        {
            Thread.Sleep(100);
            retryCount++;

            if (retryCount > 10)
            {
                throw new IOException("The file is currently in use: " + fileNameAndPath);
            }
        }

        dataSet.WriteXml(fileNameAndPath, XmlWriteMode.WriteSchema);
    }

    /// <summary>
    /// Builds an empty Automation table with fixed column names and types, and writes it to disk.
    /// Any exception, such as a missing directory, is swallowed and the in-memory DataSet is still
    /// returned. In that case no file exists, and a later GetTimerDataSet call will try to create
    /// it again.
    /// </summary>
    public DataSet CreateTimerDataset(string fileNameAndPath)
    {
        var dataSet = new DataSet();
        var table = new DataTable("Automation");

        try
        {
            // No primary key is set on this table, so rows cannot be looked up with Rows.Find.
            table.Columns.Add("Guid", typeof(Guid));
            table.Columns.Add("ID", typeof(string));

            table.Columns.Add("Active", typeof(bool));
            table.Columns.Add("Active_Schedule", typeof(string));
            table.Columns.Add("Active_user", typeof(string));
            table.Columns.Add("Active_pw", typeof(string));

            table.Columns.Add("RunonStartup", typeof(bool));
            table.Columns.Add("RunonShutdown", typeof(bool));

            table.Columns.Add("Options_BeforeScript", typeof(string));
            table.Columns.Add("Options_UpdateAfter", typeof(bool));
            table.Columns.Add("Options_UpdateField", typeof(string));
            table.Columns.Add("Options_UpdateValue", typeof(string));
            table.Columns.Add("Options_UpdatewithToday", typeof(bool));
            table.Columns.Add("Options_AfterScript", typeof(string));

            table.Columns.Add("IncomingEmail_Action", typeof(string));

            table.Columns.Add("Action_Name", typeof(string));
            table.Columns.Add("Action_Active", typeof(bool));
            table.Columns.Add("Action_Query", typeof(string));
            table.Columns.Add("Action_Order", typeof(int));
            table.Columns.Add("Action_Type", typeof(string));
            table.Columns.Add("Action_Description", typeof(string));
            table.Columns.Add("Action_Select", typeof(string));

            table.Columns.Add("Activity_Type", typeof(string));
            table.Columns.Add("Activity_Priority", typeof(string));
            table.Columns.Add("Activity_AnchorField", typeof(string));
            table.Columns.Add("Activity_AnchorOffset", typeof(int));
            table.Columns.Add("Activity_AnchorMinutes", typeof(int));
            table.Columns.Add("Activity_AnchorOffsetType", typeof(string));
            table.Columns.Add("Activity_AnchorTime", typeof(string));
            table.Columns.Add("Activity_Extended", typeof(bool));
            table.Columns.Add("Activity_Regarding", typeof(string));
            table.Columns.Add("Activity_Notes", typeof(string));
            table.Columns.Add("Activity_ScheduledFor", typeof(string));
            table.Columns.Add("Note_Details", typeof(string));

            table.Columns.Add("History_ActivityName", typeof(string));
            table.Columns.Add("History_Results", typeof(string));
            table.Columns.Add("History_Reguaring", typeof(string));
            table.Columns.Add("History_Details", typeof(string));

            table.Columns.Add("Opportunity_Name", typeof(string));
            table.Columns.Add("Opportunity_Stage", typeof(string));
            table.Columns.Add("Opportunity_Process", typeof(string));
            table.Columns.Add("Opportunity_AddProducts", typeof(bool));
            table.Columns.Add("Opportunity_Product", typeof(string));
            table.Columns.Add("Opportunity_Quantity", typeof(decimal));
            table.Columns.Add("Opportunity_Cost", typeof(decimal));
            table.Columns.Add("Opportunity_Price", typeof(decimal));
            table.Columns.Add("Opportunity_Discount", typeof(decimal));

            table.Columns.Add("Document_Template", typeof(string));
            table.Columns.Add("Document_Action", typeof(string));
            table.Columns.Add("Document_Format", typeof(string));
            table.Columns.Add("Document_EmailTemplate", typeof(string));
            table.Columns.Add("Document_EmailWho", typeof(string));

            table.Columns.Add("Email_Subject", typeof(string));
            table.Columns.Add("Email_Template", typeof(string));
            table.Columns.Add("Email_Action", typeof(string));
            table.Columns.Add("Email_Format", typeof(string));
            table.Columns.Add("Email_AttachmentTemplate", typeof(string));
            table.Columns.Add("Email_AttachmentName", typeof(string));
            table.Columns.Add("Email_EmailWho", typeof(string));

            table.Columns.Add("Email_AutoSMTPEmailClient", typeof(string));
            table.Columns.Add("Email_AutoSMTPEmailAddress", typeof(string));
            table.Columns.Add("Email_AutoSMTPFromAddress", typeof(string));
            table.Columns.Add("Email_AutoSMTPClient", typeof(string));
            table.Columns.Add("Email_AutoSMTPPort", typeof(string));
            table.Columns.Add("Email_AutoSMTPUserName", typeof(string));
            table.Columns.Add("Email_AutoSMTPPassword", typeof(string));
            table.Columns.Add("Email_AutoEnableSsl", typeof(string));
            table.Columns.Add("Email_AutoSendEmailFlds", typeof(string));
            table.Columns.Add("Email_AutoSendToRecordManager", typeof(string));
            table.Columns.Add("Email_AutoSendToManual", typeof(string));
            table.Columns.Add("Email_AutoEmailTo", typeof(string));
            table.Columns.Add("Email_AutoEmailcc", typeof(string));
            table.Columns.Add("Email_AutoEmailbcc", typeof(string));
            table.Columns.Add("Email_AutoSendCount", typeof(string));

            table.Columns.Add("Script_Name", typeof(string));
            table.Columns.Add("Script_Entity", typeof(string));
            table.Columns.Add("Script_Code", typeof(string));

            table.Columns.Add("TotalCount", typeof(int));
            table.Columns.Add("SentCount", typeof(int));
            table.Columns.Add("GroupName", typeof(string));

            // The table must be added to the DataSet before WriteXml, or the file would hold no
            // table.
            dataSet.Tables.Add(table);
            dataSet.WriteXml(fileNameAndPath, XmlWriteMode.WriteSchema);

            return dataSet;
        }
        catch (Exception)
        {
            return dataSet;
        }
    }

    /// <summary>
    /// Checks for a lock by trying to open the file read-write with no sharing. A missing file or
    /// blank name counts as not in use. Access denied, as with a read-only file, counts as in use,
    /// so the save loops wait and then throw. Other exceptions, such as a malformed path,
    /// propagate.
    /// </summary>
    public static bool FileInUse(string fileName)
    {
        if (string.IsNullOrWhiteSpace(fileName) || !File.Exists(fileName))
        {
            return false;
        }

        try
        {
            using (var stream = new FileStream(fileName, FileMode.Open, FileAccess.ReadWrite, FileShare.None))
            {
                return false;
            }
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
    /// Returns null for a blank name, no matching resource or no stream. Otherwise the caller owns
    /// the returned Icon and must dispose it.
    /// </summary>
    public static System.Drawing.Icon GetEmbeddedIcon(string resourceFileName)
    {
        if (string.IsNullOrWhiteSpace(resourceFileName))
        {
            return null;
        }

        var assembly = Assembly.GetExecutingAssembly();

        // Matching is by case-insensitive suffix on the full resource name, and the first match
        // wins. "a.png" also matches "Gallanex.Images.data.png", so passing the full file name
        // avoids picking the wrong resource.
        var resourceName = assembly.GetManifestResourceNames()
            .FirstOrDefault(name => name.EndsWith(resourceFileName, StringComparison.OrdinalIgnoreCase));

        if (resourceName == null)
        {
            return null;
        }

        using (var stream = assembly.GetManifestResourceStream(resourceName))
        {
            if (stream == null)
            {
                return null;
            }

            return new System.Drawing.Icon(stream);
        }
    }

    /// <summary>
    /// Resolves the resource with the same suffix rule as GetEmbeddedIcon and returns null in the
    /// same cases.
    /// </summary>
    public static System.Drawing.Image GetEmbeddedBitMap(string resourceFileName)
    {
        if (string.IsNullOrWhiteSpace(resourceFileName))
        {
            return null;
        }

        var assembly = Assembly.GetExecutingAssembly();

        var resourceName = assembly.GetManifestResourceNames()
            .FirstOrDefault(name => name.EndsWith(resourceFileName, StringComparison.OrdinalIgnoreCase));

        if (resourceName == null)
        {
            return null;
        }

        using (var stream = assembly.GetManifestResourceStream(resourceName))
        {
            if (stream == null)
            {
                return null;
            }

            // GDI+ needs the source stream kept open for the life of an image made by FromStream.
            // Copying it into a new Bitmap lets both the stream and the original be disposed here.
            // The caller owns the copy.
            using (var original = System.Drawing.Image.FromStream(stream))
            {
                return new System.Drawing.Bitmap(original);
            }
        }
    }

    /// <summary>
    /// CreateDirectory does nothing if the folder already exists, so assigning the same path again
    /// is harmless.
    /// </summary>
    private static string EnsureDirectory(string folder)
    {
        if (string.IsNullOrWhiteSpace(folder))
        {
            return string.Empty;
        }

        Directory.CreateDirectory(folder);
        return folder;
    }

    /// <summary>
    /// Only the platform's primary separator is checked. On Windows "C:\P\Layouts" becomes
    /// "C:\P\Layouts\", but a path ending in '/' gets a '\' appended after it.
    /// </summary>
    private static string EnsureTrailingSlash(string folder)
    {
        if (string.IsNullOrWhiteSpace(folder))
        {
            return string.Empty;
        }

        return folder.EndsWith(Path.DirectorySeparatorChar.ToString(), StringComparison.Ordinal)
            ? folder
            : folder + Path.DirectorySeparatorChar;
    }
}
