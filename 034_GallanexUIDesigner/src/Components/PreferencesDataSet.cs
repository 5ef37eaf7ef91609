/*
 * Stores designer preferences as name/value rows in a single DataTable, saved as an XML file in
 * the app-data folder passed to the constructor. The constructor creates the folder and a default
 * file when needed, then loads the file into oDataSetConfig with PreferenceName as the key. If
 * loading fails, it deletes the file and builds it again from defaults. GetValue and SetValue find
 * rows by trimmed name, and SetValue rewrites the whole file on each call; the four color property
 * setters go through SetValue. A second group of methods creates, loads, upgrades and saves
 * formula tables in other XML files, separate from the preferences table.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Data;
using System.Windows.Forms;
using System.Drawing.Design;
using System.Drawing;
using Gallanex.UI.Designer;
using Gallanex.Common.Utilities;

namespace Gallanex.UI.Designer.Components
{
    /// <summary>
    /// Each instance holds its own copy of the table. If two instances write the same file, each
    /// rewrites it from its own copy, so the last write wins.
    /// </summary>
    public class PreferencesDataSet
    {
        #region Constants
        /// <summary>
        /// Name of the preferences table. GetValue and SetValue look the table up by this name,
        /// while the constructor and SetValue's Add use Tables[0]; both refer to the same table as
        /// long as the file holds one table.
        /// </summary>
        const string ConfigTableName = "ConfigDataSet";
        #endregion

        #region Public Members

        /// <summary>
        /// Should end with a path separator, because file names are appended by plain
        /// concatenation; for example "C:\Data\" gives "C:\Data\Config.v5.xml".
        /// </summary>
        string _AppDataFolder = null;
        string _AppConfigFilename = null;
        string _AppMathFunctionsFolder = null;
        /// <summary>
        /// These fields start as Color.Empty and are filled from the file by the constructor. The
        /// property setters also change them, and each setter also writes the value to disk.
        /// </summary>
        Color _FormulaResultsNonActiveBackgroud = new Color();
        Color _FormulaFieldNonActiveBackgroud = new Color();
        Color _FormulaResultsActiveBackgroud = new Color();
        Color _FormulaFieldActiveBackgroud = new Color();

        /// <summary>
        /// The setter stores the color as its ARGB integer in decimal text; Color.LightGreen
        /// (0xFF90EE90) becomes "-7278960", negative because the alpha byte is 0xFF.
        /// </summary>
        public Color FormulaResultsNonActiveBackgroud
        {
            get { return _FormulaResultsNonActiveBackgroud; }
            set
            {
                _FormulaResultsNonActiveBackgroud = value;
                // Each assignment rewrites the whole config file through SetValue, so setting all
                // four colors in a row writes the file four times.
                SetValue("FormulaResultsNonActiveBackgroud", value.ToArgb().ToString());
            }
        }

        public Color FormulaFieldNonActiveBackgroud
        {
            get { return _FormulaFieldNonActiveBackgroud; }
            set
            {
                _FormulaFieldNonActiveBackgroud = value;
                SetValue("FormulaFieldNonActiveBackgroud", value.ToArgb().ToString());
            }
        }

        public Color FormulaResultsActiveBackgroud
        {
            get { return _FormulaResultsActiveBackgroud; }
            set
            {
                _FormulaResultsActiveBackgroud = value;
                SetValue("FormulaResultsActiveBackgroud", value.ToArgb().ToString());
            }
        }

        public Color FormulaFieldActiveBackgroud
        {
            get { return _FormulaFieldActiveBackgroud; }
            set
            {
                _FormulaFieldActiveBackgroud = value;
                SetValue("FormulaFieldActiveBackgroud", value.ToArgb().ToString());
            }
        }

        /// <summary>
        /// These are plain setters. Changing a path after construction does not reload anything:
        /// GetValue still reads the loaded table, while SetValue writes to whatever
        /// AppConfigFilename holds at that moment.
        /// </summary>
        public string AppDataFolder
        {
            get { return _AppDataFolder; }
            set { _AppDataFolder = value; }
        }

        public string AppMathFunctionsFolder
        {
            get { return _AppMathFunctionsFolder; }
            set { _AppMathFunctionsFolder = value; }
        }

        public string AppConfigFilename
        {
            get { return _AppConfigFilename; }
            set { _AppConfigFilename = value; }
        }
        #endregion

        #region Private Members
        /// <summary>
        /// GetValue and SetValue depend on the constructor having loaded this table. If it was not
        /// loaded, Tables[ConfigTableName] is null, the access throws, and both methods log the
        /// error and return null.
        /// </summary>
        private System.Data.DataSet oDataSetConfig = new System.Data.DataSet();

        /// <summary>
        /// Falls back to Current when the stored text is missing, empty or not an int; GetValue
        /// returns "" for a missing row and null on error, and TryParse rejects both.
        /// FromArgb(-7278960) matches LightGreen's ARGB but is not the named known color, so ==
        /// Color.LightGreen is false.
        /// </summary>
        private Color ReadColor(string PreferenceName, Color Current)
        {
            int argb;
            return int.TryParse(GetValue(PreferenceName), out argb) ? Color.FromArgb(argb) : Current;
        }
        #endregion

        #region Public Methods

        /// <summary>
        /// Every failure, including one inside the rebuild path, is only logged. The object is
        /// still returned in whatever state it reached, so the colors may stay Color.Empty and
        /// GetValue may return null.
        /// </summary>
        public PreferencesDataSet(string sAppDataFolder)
        {
            try
            {
                //Application starting - So Get App Storage Folder
                AppDataFolder = sAppDataFolder;

                //Instatitate Paths and Filenames
                AppConfigFilename = AppDataFolder + "Config.v5.xml";
                // This folder is only set equal to AppDataFolder; the formula methods below take
                // their file paths as arguments instead.
                AppMathFunctionsFolder = AppDataFolder;
                
                //Create Folders if they Don't Exist 
                if (!Directory.Exists(AppDataFolder)) { Directory.CreateDirectory(AppDataFolder); }

                //Create Required XML Files if they don't Exist
                if (!File.Exists(AppConfigFilename)) { this.CreateConfigXMlFile(); }
                
                //Set Dataset Primary Keys Tables
                try
                {
                    // Setting the key throws if the file holds duplicate names, and ReadXml throws
                    // on malformed XML; both send control to the rebuild below.
                    this.oDataSetConfig.ReadXml(AppConfigFilename);
                    // Rows.Find in GetValue and SetValue needs a primary key and throws
                    // MissingPrimaryKeyException without one.
                    this.oDataSetConfig.Tables[0].PrimaryKey = new DataColumn[] { oDataSetConfig.Tables[0].Columns["PreferenceName"] };
                }
                catch
                {
                    // Rebuilding discards every stored preference, including user-set colors, and
                    // restores the defaults written by CreateConfigXMlFile.
                    File.Delete(AppConfigFilename);
                    this.CreateConfigXMlFile();
                    this.oDataSetConfig.ReadXml(AppConfigFilename);
                    this.oDataSetConfig.Tables[0].PrimaryKey = new DataColumn[] { oDataSetConfig.Tables[0].Columns["PreferenceName"] };
                }
                // The second argument is the initial Color.Empty, so a missing or unparsable entry
                // leaves that color empty rather than using a default.
                _FormulaResultsNonActiveBackgroud = ReadColor("FormulaResultsNonActiveBackgroud", _FormulaResultsNonActiveBackgroud);
                _FormulaFieldNonActiveBackgroud = ReadColor("FormulaFieldNonActiveBackgroud", _FormulaFieldNonActiveBackgroud);
                _FormulaResultsActiveBackgroud = ReadColor("FormulaResultsActiveBackgroud", _FormulaResultsActiveBackgroud);
                _FormulaFieldActiveBackgroud = ReadColor("FormulaFieldActiveBackgroud", _FormulaFieldActiveBackgroud);
            }
            catch (Exception ex) { LogError.Write(ex, ex.Message); }
        }

        #region GetandSetPropertyValues
        /// <summary>
        /// Writes the default table to AppConfigFilename, overwriting any file already there, so
        /// AppConfigFilename must be set first. It does not load the table into oDataSetConfig;
        /// callers read the file afterward, as the constructor does.
        /// </summary>
        public void CreateConfigXMlFile()
        {
            DataSet ds = new DataSet();
            DataTable oItemTable = new DataTable(ConfigTableName);

            DataColumn myDataColumn;
            // id counts up from 0 for each new row; nothing in this class reads it.
            myDataColumn = oItemTable.Columns.Add("id", System.Type.GetType("System.Int32"));
            myDataColumn.AutoIncrement = true;

            oItemTable.Columns.Add("PreferenceName", System.Type.GetType("System.String"));
            oItemTable.Columns.Add("PreferenceValue", System.Type.GetType("System.String"));

            // With PreferenceName as the key, adding a second row with the same name throws, so
            // each default name appears exactly once.
            oItemTable.PrimaryKey = new DataColumn[] { oItemTable.Columns["PreferenceName"] };

            DataRow dr = oItemTable.NewRow();
            dr["PreferenceName"] = "MasterSwitch";
            dr["PreferenceValue"] = "TRUE";
            oItemTable.Rows.Add(dr);

            // **All Form Control Property Filters **
            dr = oItemTable.NewRow();
            dr["PreferenceName"] = "SelectedProperties";
            // A list delimited by ';' with both a leading and a trailing ';'. FilteredControl
            // splits it and skips the empty first element.
            dr["PreferenceValue"] = ";ACTField;ACTSecurity;ACTisRemovable;ACTTable;ACTTableDisplay;ACTTableOrder;ACTCustomTable;ACTUsersColumns;ACTUsersStyle;ACTDisplayUsers;ACTDisplayGroups;ACTDisplayCompanies;ACTDisplayContacts;ACTVerifyContactWhenAdding;Anchor;BackColor;BorderStyle;CharacterCasing;ClientSize;DateFormat;DecimalDigits;Dock;Enabled;Font;ForeColor;isEnabled;isVisible;Location;MaxLength;Multiline;Size;SizeMode;TabIndex;TabStop;Tag;Text;TextAlign;Tooltip;UseCompatibleTextRendering;Visible;ValueType;LinkType;Mask;AutoCompleteMode;AutoCompleteSource;PasswordChar;PromptChar;Image;ImageLocation;BorderColor;BackgroundStyle;WordWrap;SkipLiterals;TextLength;TextMaskFormat;ShowAge;ShowTime;ReadOnly;";
            oItemTable.Rows.Add(dr);
            dr = oItemTable.NewRow();
            dr["PreferenceName"] = "BaseProperties";
            // Holds the same default as SelectedProperties; this class never reads it.
            dr["PreferenceValue"] = ";ACTField;ACTSecurity;ACTisRemovable;ACTTable;ACTTableDisplay;ACTTableOrder;ACTCustomTable;ACTUsersColumns;ACTUsersStyle;ACTDisplayUsers;ACTDisplayGroups;ACTDisplayCompanies;ACTDisplayContacts;ACTVerifyContactWhenAdding;Anchor;BackColor;BorderStyle;CharacterCasing;ClientSize;DateFormat;DecimalDigits;Dock;Enabled;Font;ForeColor;isEnabled;isVisible;Location;MaxLength;Multiline;Size;SizeMode;TabIndex;TabStop;Tag;Text;TextAlign;Tooltip;UseCompatibleTextRendering;Visible;ValueType;LinkType;Mask;AutoCompleteMode;AutoCompleteSource;PasswordChar;PromptChar;Image;ImageLocation;BorderColor;BackgroundStyle;WordWrap;SkipLiterals;TextLength;TextMaskFormat;ShowAge;ShowTime;ReadOnly;";
            oItemTable.Rows.Add(dr);
            dr = oItemTable.NewRow();
            dr["PreferenceName"] = "ObsoleteProperties";
            dr["PreferenceValue"] = ";ACTParentEntityName;ACTParentEntityManager;ACTParentEntityBindingSource;ACTFieldType;OfficeCustomColor;UseVisualStyleBackColor;UseCompatibleTextRendering;UseVisualStyleBackColor;UseCompatibleTextRendering";
            oItemTable.Rows.Add(dr);
            dr = oItemTable.NewRow();
            dr["PreferenceName"] = "Properties.DisplayAll";
            dr["PreferenceValue"] = "FALSE";
            oItemTable.Rows.Add(dr);

            dr = oItemTable.NewRow();
            dr["PreferenceName"] = "SupportedMethods";
            dr["PreferenceValue"] = "";
            oItemTable.Rows.Add(dr);

            dr = oItemTable.NewRow();
            dr["PreferenceName"] = "SupportedEvents";
            dr["PreferenceValue"] = "";
            oItemTable.Rows.Add(dr);

            dr = oItemTable.NewRow();
            dr["PreferenceName"] = "FormulaResultsNonActiveBackgroud";
            // The int from ToArgb goes into a string column, so it is stored as decimal text, the
            // same format the property setters write.
            dr["PreferenceValue"] = Color.WhiteSmoke.ToArgb();
            oItemTable.Rows.Add(dr);

            dr = oItemTable.NewRow();
            dr["PreferenceName"] = "FormulaFieldNonActiveBackgroud";
            dr["PreferenceValue"] = Color.WhiteSmoke.ToArgb();
            oItemTable.Rows.Add(dr);

            dr = oItemTable.NewRow();
            dr["PreferenceName"] = "FormulaResultsActiveBackgroud";
            dr["PreferenceValue"] = Color.LightGreen.ToArgb();
            oItemTable.Rows.Add(dr);

            dr = oItemTable.NewRow();
            dr["PreferenceName"] = "FormulaFieldActiveBackgroud";
            dr["PreferenceValue"] = Color.LightYellow.ToArgb();
            oItemTable.Rows.Add(dr);
            
            ds.Tables.Add(oItemTable);

            // WriteSchema embeds the column types, so reading the file back keeps id as Int32
            // instead of inferring every column as a string.
            ds.WriteXml(AppConfigFilename, XmlWriteMode.WriteSchema);
            ds.Tables.Remove(oItemTable);
            ds.Dispose();
        }
        /// <summary>
        /// Returns "" for an unknown name or a DBNull value, and null only when an exception is
        /// caught, such as when no table is loaded. The name is trimmed before the lookup.
        /// </summary>
        public string GetValue(string AttributeName)
        {
            try
            {
                DataRow drResult = oDataSetConfig.Tables[ConfigTableName].Rows.Find(AttributeName.Trim());
                if (drResult == null) { return string.Empty; }
                if (object.ReferenceEquals(drResult["PreferenceValue"], DBNull.Value)) { return string.Empty; }
                else
                { return drResult["PreferenceValue"].ToString(); }
            }
            catch (Exception ex) { LogError.Write(ex, ex.Message); return null; }
        }
        /// <summary>
        /// Returns Value on success, and null after logging when an exception is caught. Only the
        /// lookup uses the trimmed name; a new row stores AttributeName exactly as passed in.
        /// </summary>
        public string SetValue(string AttributeName, string Value)
        {
            try
            {
                DataRow drResult = oDataSetConfig.Tables[ConfigTableName].Rows.Find(AttributeName.Trim());
                if (drResult == null)
                {
                    DataRow dr = oDataSetConfig.Tables[ConfigTableName].NewRow();

                    dr["PreferenceName"] = AttributeName;
                    dr["PreferenceValue"] = Value;
                    oDataSetConfig.Tables[0].Rows.Add(dr);
                }
                else { drResult["PreferenceValue"] = Value; }
                // Writes the whole table on every change. If the write fails, the error is logged
                // and null is returned, but the change stays in memory.
                oDataSetConfig.WriteXml(AppConfigFilename);
                return Value;
            }
            catch (Exception ex) { LogError.Write(ex, ex.Message); return null; }
        }
        #endregion

        #region GetandSetWindowFormOption

        /// <summary>
        /// A file that is missing is replaced by a new empty formula file. A file that is
        /// unreadable is logged and left on disk, and an empty in-memory table is returned.
        /// </summary>
        public DataSet GetMathFunctionsDataSet(string SourceFile)
        {
            try
            {
                // For a missing file, the fresh empty table is also written to SourceFile.
                if (!File.Exists(SourceFile)) { return CreateMathFunctionsDataset(SourceFile); }
                DataSet CustomDataSet = new DataSet();
                CustomDataSet.ReadXml(SourceFile, XmlReadMode.Auto);
                // Assumes the first table in the file is the formula table.
                DataTable oFunctionsTable = CustomDataSet.Tables[0];

                //Add columns missing from older files
                if (oFunctionsTable.Columns["OrderID"] == null)
                {
                    // OrderID is added without filling existing rows, so they hold DBNull in it;
                    // the boolean columns below get explicit values instead.
                    oFunctionsTable.Columns.Add("OrderID", System.Type.GetType("System.Int32"));
                }
                if (oFunctionsTable.Columns["RunonStartup"] == null)
                {
                    oFunctionsTable.Columns.Add("RunonStartup", System.Type.GetType("System.Boolean"));
                    // Existing rows get false here and for the two form columns, but true for
                    // ActiveFieldChanged.
                    foreach (DataRow dr in oFunctionsTable.Rows) { dr["RunonStartup"] = false; }
                }
                if (oFunctionsTable.Columns["ActiveFieldChanged"] == null)
                {
                    oFunctionsTable.Columns.Add("ActiveFieldChanged", System.Type.GetType("System.Boolean"));
                    foreach (DataRow dr in oFunctionsTable.Rows) { dr["ActiveFieldChanged"] = true; }
                }
                if (oFunctionsTable.Columns["ActiveFormClose"] == null)
                {
                    oFunctionsTable.Columns.Add("ActiveFormClose", System.Type.GetType("System.Boolean"));
                    foreach (DataRow dr in oFunctionsTable.Rows) { dr["ActiveFormClose"] = false; }
                }
                if (oFunctionsTable.Columns["ActiveFormOpen"] == null)
                {
                    oFunctionsTable.Columns.Add("ActiveFormOpen", System.Type.GetType("System.Boolean"));
                    foreach (DataRow dr in oFunctionsTable.Rows) { dr["ActiveFormOpen"] = false; }
                }
                // Columns added above exist only in memory until SaveMathFunctionsDataSet writes
                // the data set out.
                return CustomDataSet;
            }
            catch (Exception ex) { LogError.Write(ex, ex.Message); return CreateMathFunctionsDataset(null); }
        }
        /// <summary>
        /// Write errors are logged and not rethrown.
        /// </summary>
        public void SaveMathFunctionsDataSet(string SourceFile, DataSet dataset)
        {
            // WriteSchema keeps the Guid, Boolean and Int32 column types, so
            // GetMathFunctionsDataSet reads them back typed instead of as strings.
            try { dataset.WriteXml(SourceFile, XmlWriteMode.WriteSchema); }
            catch (Exception ex) { LogError.Write(ex, ex.Message); }
        }
        /// <summary>
        /// Defines the eleven-column MathFunctions table; GetMathFunctionsDataSet adds the last
        /// five columns to older files that lack them.
        /// </summary>
        public DataSet CreateMathFunctionsDataset(string FileNameandPath)
        {
            DataSet CustomDataSet = new DataSet();
            DataTable CustomDataTable = new DataTable("MathFunctions");
            try
            {
                CustomDataTable.Columns.Add("Active", System.Type.GetType("System.Boolean"));
                CustomDataTable.Columns.Add("RunonStartup", System.Type.GetType("System.Boolean"));
                CustomDataTable.Columns.Add("ActiveFieldChanged", System.Type.GetType("System.Boolean"));
                CustomDataTable.Columns.Add("ActiveFormClose", System.Type.GetType("System.Boolean"));
                CustomDataTable.Columns.Add("ActiveFormOpen", System.Type.GetType("System.Boolean"));
                CustomDataTable.Columns.Add("Name", System.Type.GetType("System.String"));
                CustomDataTable.Columns.Add("Guid", System.Type.GetType("System.Guid"));
                CustomDataTable.Columns.Add("ResultField", System.Type.GetType("System.String"));
                CustomDataTable.Columns.Add("Formula", System.Type.GetType("System.String"));
                CustomDataTable.Columns.Add("OverRideField", System.Type.GetType("System.String"));
                CustomDataTable.Columns.Add("OrderID", System.Type.GetType("System.Int32"));

                CustomDataSet.Tables.Add(CustomDataTable);

                // With a null path nothing is written. If the write throws, the catch still
                // returns the data set with its table attached.
                if (FileNameandPath != null) { CustomDataSet.WriteXml(FileNameandPath, XmlWriteMode.WriteSchema); }
                return CustomDataSet;
            }
            catch { return CustomDataSet; }
        }

        #endregion

        #endregion

    }
}
