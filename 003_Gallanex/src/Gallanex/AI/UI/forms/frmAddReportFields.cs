/*
 * Shows a modal dialog that lets the user add database columns to a report definition stored as
 * JSON on disk. On load it reads the JSON and takes the table from TableName, or from Scope.Entity
 * when TableName is blank. It then reads that table's column schema over OleDb, hides columns
 * already named in the Fields array, and lists the rest sorted by caption. Checked choices are
 * kept by name in a set, which survives the list being rebuilt on every search. On Add, each
 * choice becomes a Fields entry and an item appended to the Select string, and the file is
 * rewritten after a .bak copy is made.
 */
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;

namespace Gallanex.AI.UI.forms
{
    public class frmAddReportFields : XtraForm
    {
        /// <summary>
        /// Path of the JSON definition. It is read once on load and overwritten by
        /// SaveAiDefinition.
        /// </summary>
        private readonly string _aiFileName;
        private readonly string _connectionString;

        /// <summary>
        /// Parsed definition. LoadAiDefinition must fill it before any other member reads it, and
        /// AddFieldsToDefinition changes it in memory before it is saved.
        /// </summary>
        private JObject _aiDefinition;
        private string _tableName;
        /// <summary>
        /// Alias of the main table, taken from the From clause. It is null when no alias is found,
        /// and then Select items are added without a prefix.
        /// </summary>
        private string _tableAlias;

        private DevExpress.XtraEditors.LabelControl lblTitle;
        private DevExpress.XtraEditors.LabelControl lblInfo;
        private DevExpress.XtraEditors.SearchControl txtSearch;
        private DevExpress.XtraEditors.CheckedListBoxControl lstFields;
        private DevExpress.XtraEditors.SimpleButton btnSelectAll;
        private DevExpress.XtraEditors.SimpleButton btnClear;
        private DevExpress.XtraEditors.SimpleButton btnAdd;
        private DevExpress.XtraEditors.SimpleButton btnCancel;

        /// <summary>
        /// Columns not yet on the report, in caption order. The list box shows this list, or the
        /// part of it that matches the search text.
        /// </summary>
        private List<ReportFieldChoice> _availableFields;
        /// <summary>
        /// Selected names, compared case-insensitively. They are held apart from the list's check
        /// states because PopulateFieldList clears the list on each search, so a checked field
        /// hidden by a filter would otherwise be lost.
        /// </summary>
        private readonly HashSet<string> _selectedFieldNames = new HashSet<string>(StringComparer.OrdinalIgnoreCase);

        /// <summary>
        /// Blank or whitespace arguments also raise ArgumentNullException. Nothing is read from
        /// disk or the database until the Load event.
        /// </summary>
        public frmAddReportFields(string aiFileName, string connectionString)
        {
            if (string.IsNullOrWhiteSpace(aiFileName))
            {
                throw new ArgumentNullException(nameof(aiFileName));
            }

            if (string.IsNullOrWhiteSpace(connectionString))
            {
                throw new ArgumentNullException(nameof(connectionString));
            }

            _aiFileName = aiFileName;
            _connectionString = connectionString;
            _availableFields = new List<ReportFieldChoice>();

            InitializeComponent();

            this.Load += frmAddReportFields_Load;
        }

        /// <summary>
        /// Designer-style layout. The bottom buttons' Top values set here are replaced by
        /// PositionBottomButtons on load and on every resize.
        /// </summary>
        private void InitializeComponent()
        {
            this.lblTitle = new DevExpress.XtraEditors.LabelControl();
            this.lblInfo = new DevExpress.XtraEditors.LabelControl();
            this.txtSearch = new DevExpress.XtraEditors.SearchControl();
            this.lstFields = new DevExpress.XtraEditors.CheckedListBoxControl();
            this.btnSelectAll = new DevExpress.XtraEditors.SimpleButton();
            this.btnClear = new DevExpress.XtraEditors.SimpleButton();
            this.btnAdd = new DevExpress.XtraEditors.SimpleButton();
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton();
            ((System.ComponentModel.ISupportInitialize)(this.txtSearch.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lstFields)).BeginInit();
            this.SuspendLayout();
            // 
            // lblTitle
            // 
            this.lblTitle.Appearance.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold);
            this.lblTitle.Appearance.Options.UseFont = true;
            this.lblTitle.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical;
            this.lblTitle.Location = new System.Drawing.Point(18, 18);
            this.lblTitle.Name = "lblTitle";
            this.lblTitle.Size = new System.Drawing.Size(590, 24);
            this.lblTitle.TabIndex = 0;
            this.lblTitle.Text = "Add fields to this report";
            // 
            // lblInfo
            // 
            this.lblInfo.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical;
            this.lblInfo.Location = new System.Drawing.Point(18, 48);
            this.lblInfo.Name = "lblInfo";
            this.lblInfo.Size = new System.Drawing.Size(590, 38);
            this.lblInfo.TabIndex = 1;
            // 
            // txtSearch
            // 
            this.txtSearch.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.txtSearch.Location = new System.Drawing.Point(18, 92);
            this.txtSearch.Name = "txtSearch";
            this.txtSearch.Properties.Buttons.AddRange(new DevExpress.XtraEditors.Controls.EditorButton[] {
            new DevExpress.XtraEditors.Repository.ClearButton(),
            new DevExpress.XtraEditors.Repository.SearchButton()});
            this.txtSearch.Properties.NullValuePrompt = "Search fields...";
            this.txtSearch.Size = new System.Drawing.Size(671, 20);
            this.txtSearch.TabIndex = 2;
            this.txtSearch.TextChanged += new System.EventHandler(this.txtSearch_TextChanged);
            // 
            // lstFields
            // 
            this.lstFields.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.lstFields.CheckOnClick = true;
            this.lstFields.Location = new System.Drawing.Point(18, 130);
            this.lstFields.Name = "lstFields";
            this.lstFields.Size = new System.Drawing.Size(671, 386);
            this.lstFields.TabIndex = 3;
            this.lstFields.ItemCheck += new DevExpress.XtraEditors.Controls.ItemCheckEventHandler(this.lstFields_ItemCheck);
            // 
            // btnSelectAll
            // 
            this.btnSelectAll.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnSelectAll.Location = new System.Drawing.Point(18, 6);
            this.btnSelectAll.Name = "btnSelectAll";
            this.btnSelectAll.Size = new System.Drawing.Size(90, 28);
            this.btnSelectAll.TabIndex = 4;
            this.btnSelectAll.Text = "Select All";
            this.btnSelectAll.Click += new System.EventHandler(this.btnSelectAll_Click);
            // 
            // btnClear
            // 
            this.btnClear.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.btnClear.Location = new System.Drawing.Point(116, 6);
            this.btnClear.Name = "btnClear";
            this.btnClear.Size = new System.Drawing.Size(90, 28);
            this.btnClear.TabIndex = 5;
            this.btnClear.Text = "Clear";
            this.btnClear.Click += new System.EventHandler(this.btnClear_Click);
            // 
            // btnAdd
            // 
            this.btnAdd.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnAdd.Location = new System.Drawing.Point(456, 546);
            this.btnAdd.Name = "btnAdd";
            this.btnAdd.Size = new System.Drawing.Size(106, 31);
            this.btnAdd.TabIndex = 6;
            this.btnAdd.Text = "Add Selected";
            this.btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.Location = new System.Drawing.Point(583, 546);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(106, 31);
            this.btnCancel.TabIndex = 7;
            this.btnCancel.Text = "Cancel";
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // frmAddReportFields
            // 
            this.AcceptButton = this.btnAdd;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new System.Drawing.Size(710, 599);
            this.Controls.Add(this.lblTitle);
            this.Controls.Add(this.lblInfo);
            this.Controls.Add(this.txtSearch);
            this.Controls.Add(this.lstFields);
            this.Controls.Add(this.btnSelectAll);
            this.Controls.Add(this.btnClear);
            this.Controls.Add(this.btnAdd);
            this.Controls.Add(this.btnCancel);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmAddReportFields";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Add Report Fields";
            this.Resize += new System.EventHandler(this.frmAddReportFields_Resize);
            ((System.ComponentModel.ISupportInitialize)(this.txtSearch.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lstFields)).EndInit();
            this.ResumeLayout(false);
        }

        /// <summary>
        /// The order matters: the definition must be loaded first, because LoadAvailableFields
        /// needs _tableName and the existing Fields. PopulateFieldList(null) then shows every
        /// available column. Any exception shows the message and closes the dialog with Cancel.
        /// </summary>
        private void frmAddReportFields_Load(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            try
            {
                LoadAiDefinition();
                LoadAvailableFields();
                PopulateFieldList(null);
                PositionBottomButtons();
            }
            catch (Exception ex)
            {
                MessageBox.Show(
                    "Unable to load report fields.\r\n\r\n" + ex.Message,
                    "Add Report Fields",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error);

                this.DialogResult = DialogResult.Cancel;
                this.Close();
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Throws if the file is missing, if the JSON does not parse, or if neither TableName nor
        /// Scope.Entity gives a non-blank name. For example, {"Scope":{"Entity":"Orders"}} with no
        /// TableName resolves to Orders.
        /// </summary>
        private void LoadAiDefinition()
        {
            if (!File.Exists(_aiFileName))
            {
                throw new FileNotFoundException("The AI report definition could not be found.", _aiFileName);
            }

            string json = File.ReadAllText(_aiFileName);
            _aiDefinition = JObject.Parse(json);

            _tableName = Convert.ToString(_aiDefinition["TableName"]);

            if (string.IsNullOrWhiteSpace(_tableName))
            {
                JToken scope = _aiDefinition["Scope"];

                if (scope != null)
                {
                    _tableName = Convert.ToString(scope["Entity"]);
                }
            }

            if (string.IsNullOrWhiteSpace(_tableName))
            {
                throw new InvalidOperationException("The report does not contain a TableName or Scope.Entity.");
            }

            // The alias is looked up in the From property. If From is missing or blank,
            // GetPrimaryTableAlias returns null.
            _tableAlias = GetPrimaryTableAlias(
                Convert.ToString(_aiDefinition["From"]),
                _tableName);

            lblInfo.Text =
                "Entity: " + _tableName +
                "   •   Fields already on the report are hidden.";
        }

        /// <summary>
        /// Columns whose names appear in Fields are dropped, matched case-insensitively, so
        /// "orderid" in the JSON hides the column OrderId. Add stays disabled until something is
        /// checked.
        /// </summary>
        private void LoadAvailableFields()
        {
            HashSet<string> existingFields = GetExistingFieldNames();
            List<ReportFieldChoice> databaseFields = GetDatabaseFields(_tableName);

            _availableFields = databaseFields
                .Where(field => !existingFields.Contains(field.Name))
                .OrderBy(field => field.Caption)
                .ToList();

            btnAdd.Enabled = false;
        }

        /// <summary>
        /// Builds the set of trimmed Name values from the Fields array. Entries with a blank Name
        /// are skipped, and a missing or non-array Fields gives an empty set. AddFieldsToDefinition
        /// calls this again, so the set reflects the definition as it is in memory at that moment.
        /// </summary>
        private HashSet<string> GetExistingFieldNames()
        {
            HashSet<string> result = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
            JArray fields = _aiDefinition["Fields"] as JArray;

            if (fields == null)
            {
                return result;
            }

            foreach (JToken field in fields)
            {
                string name = Convert.ToString(field["Name"]);

                if (!string.IsNullOrWhiteSpace(name))
                {
                    result.Add(name.Trim());
                }
            }

            return result;
        }

        /// <summary>
        /// The query uses WHERE 1 = 0 with SchemaOnly, so only column metadata is read and no rows
        /// are returned. When the schema has no usable DataType, the type falls back to string. The
        /// caption is the raw column name, and the SQL expression is the name in brackets.
        /// </summary>
        private List<ReportFieldChoice> GetDatabaseFields(string tableName)
        {
            List<ReportFieldChoice> result = new List<ReportFieldChoice>();

            string sql =
                "SELECT * " +
                "FROM " + QuoteIdentifier(tableName) + " " +
                "WHERE 1 = 0";

            using (OleDbConnection connection = new OleDbConnection(_connectionString))
            {
                connection.Open();

                using (OleDbCommand command = new OleDbCommand(sql, connection))
                using (OleDbDataReader reader = command.ExecuteReader(CommandBehavior.SchemaOnly))
                {
                    if (reader == null)
                    {
                        return result;
                    }

                    DataTable schema = reader.GetSchemaTable();

                    if (schema == null)
                    {
                        return result;
                    }

                    foreach (DataRow row in schema.Rows)
                    {
                        string columnName = Convert.ToString(row["ColumnName"]);

                        if (string.IsNullOrWhiteSpace(columnName))
                        {
                            continue;
                        }

                        Type dataType = typeof(string);

                        if (schema.Columns.Contains("DataType") &&
                            row["DataType"] != DBNull.Value)
                        {
                            dataType = row["DataType"] as Type ?? typeof(string);
                        }

                        result.Add(new ReportFieldChoice
                        {
                            Name = columnName,
                            Caption = columnName,
                            SqlExpression = QuoteIdentifier(columnName),
                            DataType = dataType
                        });
                    }
                }
            }

            return result;
        }

        /// <summary>
        /// Rebuilds the list from _availableFields, keeping fields whose Caption or Name contains
        /// the search text, ignoring case. For example, "date" keeps OrderDate and ShipDate. Items
        /// whose names are in _selectedFieldNames are checked again, so a selection survives
        /// changes to the filter.
        /// </summary>
        private void PopulateFieldList(string searchText)
        {
            lstFields.BeginUpdate();

            try
            {
                lstFields.Items.Clear();

                IEnumerable<ReportFieldChoice> filtered = _availableFields;

                if (!string.IsNullOrWhiteSpace(searchText))
                {
                    filtered = filtered.Where(field =>
                        field.Caption.IndexOf(searchText, StringComparison.OrdinalIgnoreCase) >= 0 ||
                        field.Name.IndexOf(searchText, StringComparison.OrdinalIgnoreCase) >= 0);
                }

                foreach (ReportFieldChoice field in filtered)
                {
                    int index = lstFields.Items.Add(field, false);

                    if (_selectedFieldNames.Contains(field.Name))
                    {
                        lstFields.SetItemChecked(index, true);
                    }
                }
            }
            finally
            {
                lstFields.EndUpdate();
            }

            UpdateAddButton();
        }

        /// <summary>
        /// Reads only the items currently in the list, so fields hidden by the search never appear
        /// in the result.
        /// </summary>
        private HashSet<string> GetCheckedFieldNames()
        {
            HashSet<string> result = new HashSet<string>(StringComparer.OrdinalIgnoreCase);

            foreach (CheckedListBoxItem item in lstFields.Items)
            {
                if (item.CheckState != CheckState.Checked)
                {
                    continue;
                }

                ReportFieldChoice field = item.Value as ReportFieldChoice;

                if (field != null)
                {
                    result.Add(field.Name);
                }
            }

            return result;
        }

        /// <summary>
        /// Makes the stored selection match the check states of the visible items only. A field
        /// hidden by the current filter keeps whatever selection state it had.
        /// </summary>
        private void SynchronizeSelectedFieldsFromList()
        {
            HashSet<string> checkedFieldNames = GetCheckedFieldNames();

            foreach (ReportFieldChoice field in _availableFields)
            {
                if (field == null || string.IsNullOrWhiteSpace(field.Name))
                {
                    continue;
                }

                bool visibleInCurrentList = lstFields.Items
                    .Cast<CheckedListBoxItem>()
                    .Any(item =>
                    {
                        ReportFieldChoice choice = item.Value as ReportFieldChoice;
                        return choice != null &&
                               string.Equals(choice.Name, field.Name, StringComparison.OrdinalIgnoreCase);
                    });

                if (!visibleInCurrentList)
                {
                    continue;
                }

                if (checkedFieldNames.Contains(field.Name))
                {
                    _selectedFieldNames.Add(field.Name);
                }
                else
                {
                    _selectedFieldNames.Remove(field.Name);
                }
            }
        }

        /// <summary>
        /// Returns the selected fields in _availableFields order, which is caption order, so new
        /// fields are added in that order.
        /// </summary>
        private List<ReportFieldChoice> GetSelectedFields()
        {
            return _availableFields
                .Where(field => _selectedFieldNames.Contains(field.Name))
                .ToList();
        }

        private void txtSearch_TextChanged(object sender, EventArgs e)
        {
            PopulateFieldList(txtSearch.Text);
        }

        /// <summary>
        /// e.State is the state the item is changing to. Items that are not a ReportFieldChoice
        /// with a name are ignored.
        /// </summary>
        private void lstFields_ItemCheck(object sender, DevExpress.XtraEditors.Controls.ItemCheckEventArgs e)
        {
            if (e.Index < 0 || e.Index >= lstFields.ItemCount)
            {
                return;
            }

            CheckedListBoxItem item = lstFields.Items[e.Index];
            ReportFieldChoice field = item.Value as ReportFieldChoice;

            if (field == null || string.IsNullOrWhiteSpace(field.Name))
            {
                return;
            }

            if (e.State == CheckState.Checked)
            {
                _selectedFieldNames.Add(field.Name);
            }
            else
            {
                _selectedFieldNames.Remove(field.Name);
            }

            UpdateAddButton();
        }

        /// <summary>
        /// Checks only the items visible under the current search, and adds their names to the
        /// selection. Fields filtered out stay as they were.
        /// </summary>
        private void btnSelectAll_Click(object sender, EventArgs e)
        {
            for (int i = 0; i < lstFields.ItemCount; i++)
            {
                ReportFieldChoice field = lstFields.Items[i].Value as ReportFieldChoice;

                if (field != null)
                {
                    _selectedFieldNames.Add(field.Name);
                }

                lstFields.SetItemChecked(i, true);
            }

            UpdateAddButton();
        }

        /// <summary>
        /// Unlike Select All, this clears every selection, including fields hidden by the current
        /// search.
        /// </summary>
        private void btnClear_Click(object sender, EventArgs e)
        {
            _selectedFieldNames.Clear();
            lstFields.UnCheckAll();
            UpdateAddButton();
        }

        /// <summary>
        /// The selection is synchronised with the list before it is read. An empty selection shows
        /// a notice and leaves the dialog open. If saving fails, the in-memory definition may
        /// already hold the new fields, and a retry skips them because AddFieldsToDefinition
        /// rechecks existing names.
        /// </summary>
        private void btnAdd_Click(object sender, EventArgs e)
        {
            SynchronizeSelectedFieldsFromList();

            List<ReportFieldChoice> selectedFields = GetSelectedFields();

            if (selectedFields.Count == 0)
            {
                MessageBox.Show(
                    "Select at least one field to add.",
                    "Add Report Fields",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Information);

                return;
            }

            Cursor.Current = Cursors.WaitCursor;

            try
            {
                AddFieldsToDefinition(selectedFields);
                SaveAiDefinition();

                this.DialogResult = DialogResult.OK;
                this.Close();
            }
            catch (Exception ex)
            {
                MessageBox.Show(
                    "Unable to update the report definition.\r\n\r\n" + ex.Message,
                    "Add Report Fields",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Creates the Fields array when it is absent or is not an array. Names already present,
        /// and repeats within selectedFields, are skipped because existingFields grows as fields
        /// are added.
        /// </summary>
        private void AddFieldsToDefinition(IEnumerable<ReportFieldChoice> selectedFields)
        {
            JArray fields = _aiDefinition["Fields"] as JArray;

            if (fields == null)
            {
                fields = new JArray();
                _aiDefinition["Fields"] = fields;
            }

            HashSet<string> existingFields = GetExistingFieldNames();

            // A missing Select becomes an empty string, so the first added field becomes the whole
            // Select.
            string select = Convert.ToString(_aiDefinition["Select"]);

            foreach (ReportFieldChoice field in selectedFields)
            {
                if (field == null ||
                    string.IsNullOrWhiteSpace(field.Name) ||
                    existingFields.Contains(field.Name))
                {
                    continue;
                }

                // Each new entry stores the type as an assembly-qualified name, is marked
                // filterable, is flagged as a range for date and numeric types, and starts with an
                // empty LookupValues array.
                JObject aiField = new JObject();
                aiField["Name"] = field.Name;
                aiField["SqlExpression"] = field.SqlExpression;
                aiField["DataType"] = GetAssemblyQualifiedTypeName(field.DataType);
                aiField["IsFilterable"] = true;
                aiField["IsRange"] = IsRangeType(field.DataType);
                aiField["LookupValues"] = new JArray();

                fields.Add(aiField);

                select = AddFieldToSelect(select, field);
                existingFields.Add(field.Name);
            }

            _aiDefinition["Select"] = select;
        }

        /// <summary>
        /// Prefixes the alias, then appends unless the same item is already present. For example,
        /// alias o, expression [Total] and select "o.[Id], o.[Name]," give "o.[Id], o.[Name],
        /// o.[Total]", because the trailing comma is trimmed first.
        /// </summary>
        private string AddFieldToSelect(string select, ReportFieldChoice field)
        {
            string expression = field.SqlExpression;

            if (!string.IsNullOrWhiteSpace(_tableAlias))
            {
                expression = _tableAlias + "." + field.SqlExpression;
            }

            if (ContainsSelectExpression(select, expression))
            {
                return select;
            }

            if (string.IsNullOrWhiteSpace(select))
            {
                return expression;
            }

            return select.Trim().TrimEnd(',') + ", " + expression;
        }

        /// <summary>
        /// Splits Select on commas and compares each trimmed item whole, ignoring case. An item
        /// such as "o.[Total] AS T" therefore does not count as containing "o.[Total]".
        /// </summary>
        private static bool ContainsSelectExpression(string select, string expression)
        {
            if (string.IsNullOrWhiteSpace(select) || string.IsNullOrWhiteSpace(expression))
            {
                return false;
            }

            string[] parts = select.Split(
                new[] { ',' },
                StringSplitOptions.RemoveEmptyEntries);

            return parts.Any(part =>
                string.Equals(part.Trim(), expression.Trim(), StringComparison.OrdinalIgnoreCase));
        }

        /// <summary>
        /// The original file is copied to .bak first, replacing any earlier backup. Indented JSON
        /// is written without a BOM to a .tmp file, which is then copied over the original and
        /// deleted.
        /// </summary>
        private void SaveAiDefinition()
        {
            string backupFileName = _aiFileName + ".bak";

            File.Copy(_aiFileName, backupFileName, true);

            string json = _aiDefinition.ToString(Formatting.Indented);
            string tempFile = _aiFileName + ".tmp";

            File.WriteAllText(tempFile, json, new UTF8Encoding(false));
            File.Copy(tempFile, _aiFileName, true);
            File.Delete(tempFile);
        }

        /// <summary>
        /// Reads the alias from the text before the first " JOIN ". For example, "[Orders] o INNER
        /// JOIN Customers c ON ..." becomes the tokens [Orders], o, INNER. INNER is dropped, and
        /// because [Orders] matches the table name, the result is o. "Orders AS o" also gives o,
        /// and a bare "Orders" gives null.
        /// </summary>
        private static string GetPrimaryTableAlias(string fromClause, string tableName)
        {
            if (string.IsNullOrWhiteSpace(fromClause))
            {
                return null;
            }

            string from = fromClause.Trim();

            int joinIndex = from.IndexOf(" JOIN ", StringComparison.OrdinalIgnoreCase);

            if (joinIndex >= 0)
            {
                from = from.Substring(0, joinIndex);
            }

            string[] parts = from.Split(
                new[] { ' ', '\t', '\r', '\n' },
                StringSplitOptions.RemoveEmptyEntries);

            if (joinIndex >= 0)
            {
                // Join keywords such as INNER, LEFT or OUTER that precede JOIN are dropped.
                string[] joinKeywords = { "INNER", "LEFT", "RIGHT", "FULL", "OUTER", "CROSS" };
                int count = parts.Length;

                // Drops keywords from the end only, so "LEFT OUTER" before JOIN loses both words.
                while (count > 0 && joinKeywords.Contains(parts[count - 1], StringComparer.OrdinalIgnoreCase))
                {
                    count--;
                }

                parts = parts.Take(count).ToArray();
            }

            // One token means the table has no alias.
            if (parts.Length < 2)
            {
                return null;
            }

            string firstPart = parts[0].Trim().Trim('[', ']');

            // When the first token is not the bare table name, the last token is returned. For
            // example, "dbo.Orders o" gives o.
            if (!string.Equals(firstPart, tableName, StringComparison.OrdinalIgnoreCase))
            {
                return parts[parts.Length - 1];
            }

            if (parts.Length >= 3 &&
                string.Equals(parts[1], "AS", StringComparison.OrdinalIgnoreCase))
            {
                return parts[2];
            }

            return parts[1];
        }

        /// <summary>
        /// Closing brackets inside the name are doubled, so a]b becomes [a]]b].
        /// </summary>
        private static string QuoteIdentifier(string value)
        {
            return "[" + Convert.ToString(value).Replace("]", "]]") + "]";
        }

        /// <summary>
        /// Nullable types are unwrapped first, so int? counts as a range type. Date and numeric
        /// types return true; string, bool and all others return false.
        /// </summary>
        private static bool IsRangeType(Type dataType)
        {
            if (dataType == null)
            {
                return false;
            }

            Type underlyingType = Nullable.GetUnderlyingType(dataType) ?? dataType;

            return underlyingType == typeof(DateTime) ||
                   underlyingType == typeof(byte) ||
                   underlyingType == typeof(short) ||
                   underlyingType == typeof(int) ||
                   underlyingType == typeof(long) ||
                   underlyingType == typeof(float) ||
                   underlyingType == typeof(double) ||
                   underlyingType == typeof(decimal);
        }

        /// <summary>
        /// A null type is recorded as string.
        /// </summary>
        private static string GetAssemblyQualifiedTypeName(Type dataType)
        {
            Type type = dataType ?? typeof(string);
            return type.AssemblyQualifiedName;
        }

        /// <summary>
        /// The count includes selections hidden by the current search, so Add can be enabled while
        /// no visible item is checked.
        /// </summary>
        private void UpdateAddButton()
        {
            if (btnAdd == null || lstFields == null)
            {
                return;
            }

            btnAdd.Enabled = _selectedFieldNames.Count > 0;
        }

        private void frmAddReportFields_Resize(object sender, EventArgs e)
        {
            PositionBottomButtons();
        }

        /// <summary>
        /// Places the buttons 42 pixels above the bottom edge, with Cancel 18 pixels from the right
        /// and Add 8 pixels to its left. For example, at 710 by 599 this gives Top 557, Cancel Left
        /// 586 and Add Left 472.
        /// </summary>
        private void PositionBottomButtons()
        {
            if (btnSelectAll == null)
            {
                return;
            }

            int y = ClientSize.Height - 42;

            btnSelectAll.Top = y;
            btnClear.Top = y;

            btnCancel.Top = y;
            btnAdd.Top = y;

            btnCancel.Left = ClientSize.Width - btnCancel.Width - 18;
            btnAdd.Left = btnCancel.Left - btnAdd.Width - 8;
        }

        /// <summary>
        /// Closing comes from the button's DialogResult of Cancel, so this handler does nothing.
        /// </summary>
        private void btnCancel_Click(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// One list entry per column. Choices are matched by Name, ignoring case, and ToString
        /// gives the list text: the Caption, or the Name when the Caption is blank.
        /// </summary>
        private class ReportFieldChoice
        {
            public string Name { get; set; }
            public string Caption { get; set; }
            public string SqlExpression { get; set; }
            public Type DataType { get; set; }

            public override string ToString()
            {
                return string.IsNullOrWhiteSpace(Caption) ? Name : Caption;
            }
        }
    }
}
