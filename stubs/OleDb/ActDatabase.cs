// Stands in for ACT!'s OLE DB reporting provider (ACTOLEDB2.1, ACTOLEDB.2): the database of the ACT! stand-in, its
// data file (Data Source) as it stands when the connection opens, loaded into an SQLite database in memory as the
// reporting views the add-ons' SQL names. Each record type is a table (CONTACT, COMPANY, "GROUP", OPPORTUNITY,
// ACTIVITY, HISTORY, NOTE, PRODUCT_SERVICE (also the view PRODUCT), the custom tables ...) keyed <TABLE>ID, with a column for each of its
// fields (upper case; also under its display name and alias where the Field rows give one; NULL where a record holds
// no value); the stand-in's lists of linked records (ContactIDs, ...) are link tables (GROUP_CONTACT, CONTACT_HISTORY,
// COMPANY_CONTACT, ...); ACT_COLUMNS lists the tables' columns (a field's length and decimal places: its Field row's
// Length where it gives one, else what its values need).
using System;
using System.Collections.Generic;
using System.Data.Common;
using System.Globalization;
using System.Linq;
using System.Xml;
using System.Xml.Linq;
using Mono.Data.Sqlite;

namespace OleDbProviders
{
    internal static class ActDatabase
    {
        /// <summary>The record types of ACT! by the stand-in's table names, in the order their link tables are named
        /// (COMPANY_CONTACT, GROUP_CONTACT, CONTACT_OPPORTUNITY, CONTACT_HISTORY ...).</summary>
        private static readonly string[] Entities = { "Company", "Group", "Contact", "Opportunity", "Activity", "History", "Note" };

        /// <summary>The fields of the stand-in's record types (name:ACT! type, character where none is given).</summary>
        private static readonly Dictionary<string, string[]> Standard = new Dictionary<string, string[]>
        {
            { "Contact", new[] { "FullName", "COMPANYNAME", "BUSINESS_PHONE", "BUSINESS_EMAIL", "BUSINESS_CITY" } },
            { "Company", new[] { "Name", "Phone", "City", "ParentCompanyID:KEYID" } },
            { "Group", new[] { "Name", "Description", "ParentGroupID:KEYID" } },
            { "Opportunity", new[] { "Name", "Stage", "Amount:CURRENCY", "ContactID:KEYID", "Probability:NUMBER", "EstimatedCloseDate:DATETIME", "ActualCloseDate:DATETIME" } },
            { "Activity", new[] { "TypeName", "Priority", "StartTime:DATETIME", "EndTime:DATETIME", "Regarding", "Details", "Location",
                                  "IsCleared:YESNO", "IsAlarmed:YESNO", "IsTimeless:YESNO", "IsPrivate:YESNO", "OrganizerID:KEYID" } },
            { "History", new[] { "Regarding", "StartTime:DATETIME", "EndTime:DATETIME", "Details", "HistoryTypeID:NUMBER", "IsPrivate:YESNO", "Attachment" } },
            { "Note", new[] { "Text", "DisplayDate:DATETIME", "NoteTypeID:NUMBER", "IsPrivate:YESNO", "CreatedByID:KEYID", "ManagerID:KEYID" } },
        };

        /// <summary>The columns of ACT!'s reporting views that hold a stand-in field under another name (view column=field).</summary>
        private static readonly Dictionary<string, string[]> Reporting = new Dictionary<string, string[]>
        {
            { "Opportunity", new[] { "TOTAL=AMOUNT", "ESTIMATED_CLOSE_DATE=ESTIMATEDCLOSEDATE", "ACTUAL_CLOSE_DATE=ACTUALCLOSEDATE" } },
            { "Activity", new[] { "START_DATE_TIME=STARTTIME", "END_DATE_TIME=ENDTIME", "ACTIVITY_TYPE=TYPENAME" } },
            { "History", new[] { "START_DATE_TIME=STARTTIME", "END_DATE_TIME=ENDTIME" } },
            { "Note", new[] { "NOTE=TEXT", "NOTE_DATE=DISPLAYDATE" } },
            { "Product", new[] { "PRODUCT=NAME", "CODE=ITEMNUMBER", "CREATE_DATE=CREATED", "EDIT_DATE=EDITED" } },
        };

        private class Table
        {
            internal string Name;                    // reporting name
            internal string Key;                     // key column
            internal readonly List<string> Columns = new List<string>();      // upper-case field columns
            internal readonly Dictionary<string, string> Types = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            internal readonly Dictionary<string, string> ActTypes = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            internal readonly Dictionary<string, string> Display = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            internal readonly Dictionary<string, int> Lengths = new Dictionary<string, int>(StringComparer.OrdinalIgnoreCase);
            internal readonly Dictionary<string, string> Aliases = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase); // alias -> column
            internal readonly List<Dictionary<string, string>> Rows = new List<Dictionary<string, string>>();
        }

        internal static DbConnection Open(string provider, string dataFile)
        {
            XDocument file;
            try { file = XDocument.Load(dataFile); }
            catch (Exception e)
            {
                throw new ProviderException("Unable to open the database '" + dataFile + "': " + e.Message, provider, ProviderException.Fail, 0, "08001", e);
            }
            SqliteConnection db = new SqliteConnection("Data Source=:memory:;BinaryGUID=False;DateTimeFormat=ISO8601");
            db.Open();
            try { Load(file, db); }
            catch (Exception e)
            {
                db.Dispose();
                throw new ProviderException("Unable to read the database '" + dataFile + "': " + e.Message, provider, ProviderException.Fail, 0, "08001", e);
            }
            return db;
        }

        private static string Text(XElement e) { return e.HasElements || e.Value.Length == 0 ? null : e.Value; }

        private static void Load(XDocument file, SqliteConnection db)
        {
            XElement root = file.Root;
            // Field rows: display names, aliases and data types of columns, by stand-in table.
            var fields = root.Elements("Field").Select(f => new
            {
                Table = Text(f.Element("Table") ?? new XElement("x")), Column = Text(f.Element("Column") ?? new XElement("x")),
                Display = Text(f.Element("DisplayName") ?? new XElement("x")), Alias = Text(f.Element("Alias") ?? new XElement("x")),
                Type = Text(f.Element("DataType") ?? new XElement("x")), Length = Text(f.Element("Length") ?? new XElement("x"))
            }).Where(f => f.Table != null && f.Column != null).ToList();
            var customTables = root.Elements("CustomTable").Select(c => Text(c.Element("Name") ?? new XElement("x"))).Where(n => n != null).ToList();

            var tables = new Dictionary<string, Table>(StringComparer.OrdinalIgnoreCase);
            var links = new Dictionary<string, List<string[]>>(StringComparer.OrdinalIgnoreCase);   // link table -> (id1, id2)
            foreach (var group in root.Elements().GroupBy(e => XmlConvert.DecodeName(e.Name.LocalName)))
            {
                string source = group.Key;
                Table t = new Table();
                bool custom = customTables.Contains(source, StringComparer.OrdinalIgnoreCase);
                t.Name = ReportingName(source, custom);
                t.Key = custom ? source.Replace(" ", "_") + "ID" : t.Name.Replace("_", "") + "ID";
                tables[source] = t;
                foreach (XElement record in group)
                {
                    var row = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                    string id = null;
                    foreach (XElement v in record.Elements())
                    {
                        string name = XmlConvert.DecodeName(v.Name.LocalName);
                        string value = Text(v);
                        if (name == "ID") { id = value; row[t.Key] = value; continue; }
                        if (name == "RecordManagerIDs")
                        {
                            // a custom-table record's managers: the first manages it
                            if (value != null && !row.ContainsKey("RECORDMANAGERID")) row["RECORDMANAGERID"] = value.Split(',')[0].Trim();
                            continue;
                        }
                        if (name.EndsWith("IDs", StringComparison.Ordinal) && name.Length > 3)
                        {
                            string other = name.Substring(0, name.Length - 3);
                            if (id != null && value != null)
                                foreach (string o in value.Split(new[] { ',', ';' }, StringSplitOptions.RemoveEmptyEntries))
                                    AddLink(links, source, id, other, o.Trim(), custom);
                            continue;
                        }
                        row[name.ToUpperInvariant()] = value;
                        AddColumn(t, name.ToUpperInvariant());
                    }
                    t.Rows.Add(row);
                }
            }
            // The fields every record of a type has (those of the stand-in's tables), also where no record holds a value.
            foreach (var standard in Standard)
            {
                Table t;
                if (!tables.TryGetValue(standard.Key, out t))
                {
                    tables[standard.Key] = t = new Table();
                    t.Name = ReportingName(standard.Key, false);
                    t.Key = t.Name.Replace("_", "") + "ID";
                }
                foreach (string c in standard.Value)
                {
                    string[] p = c.Split(':');
                    string column = p[0].ToUpperInvariant();
                    AddColumn(t, column);
                    if (p.Length > 1) t.ActTypes[column] = p[1];
                }
            }
            foreach (var f in fields)
            {
                Table t;
                if (!tables.TryGetValue(f.Table, out t)) continue;
                string column = f.Column.ToUpperInvariant();
                AddColumn(t, column);
                if (f.Type != null) t.ActTypes[column] = f.Type.ToUpperInvariant();
                if (f.Display != null) t.Display[column] = f.Display;
                int length;
                if (int.TryParse(f.Length, NumberStyles.Integer, CultureInfo.InvariantCulture, out length)) t.Lengths[column] = length;
                foreach (string a in new[] { f.Display, f.Alias })
                    if (a != null) { t.Aliases[a] = column; t.Aliases[a.Replace(" ", "_")] = column; }
            }
            Table contacts, companies, opportunities;
            // Contacts and companies are linked by the contact's company name; an opportunity names its contact.
            if (tables.TryGetValue("Contact", out contacts))
            {
                AddColumn(contacts, "COMPANYID"); AddColumn(contacts, "FIRSTNAME"); AddColumn(contacts, "LASTNAME");
                Table companiesTable;
                tables.TryGetValue("Company", out companiesTable);
                foreach (var c in contacts.Rows)
                {
                    string full; c.TryGetValue("FULLNAME", out full);
                    if (full != null && !c.ContainsKey("FIRSTNAME"))
                    {
                        int space = full.LastIndexOf(' ');
                        c["FIRSTNAME"] = space < 0 ? full : full.Substring(0, space);
                        c["LASTNAME"] = space < 0 ? null : full.Substring(space + 1);
                    }
                    string company; c.TryGetValue("COMPANYNAME", out company);
                    if (company == null || companiesTable == null) continue;
                    foreach (var co in companiesTable.Rows)
                    {
                        string name; co.TryGetValue("NAME", out name);
                        if (string.Equals(name, company, StringComparison.OrdinalIgnoreCase))
                        {
                            c["COMPANYID"] = co[companiesTable.Key];
                            AddLink(links, "Company", co[companiesTable.Key], "Contact", c[contacts.Key]);
                        }
                    }
                }
            }
            if (tables.TryGetValue("Opportunity", out opportunities))
            {
                // ACT!'s view also names the opportunity's contact and that contact's company.
                AddColumn(opportunities, "CONTACT"); AddColumn(opportunities, "COMPANY");
                foreach (var o in opportunities.Rows)
                {
                    string contact, id, v; o.TryGetValue("CONTACTID", out contact);
                    if (contact != null) AddLink(links, "Opportunity", o[opportunities.Key], "Contact", contact);
                    var c = contact == null || contacts == null ? null : contacts.Rows.FirstOrDefault(r => r.TryGetValue(contacts.Key, out id) && string.Equals(id, contact, StringComparison.OrdinalIgnoreCase));
                    if (c == null) continue;
                    c.TryGetValue("FULLNAME", out v); o["CONTACT"] = v;
                    c.TryGetValue("COMPANYNAME", out v); o["COMPANY"] = v;
                }
            }
            // Who manages, created and last edited a record (user names: a user's ID or, as histories and notes name
            // them, the ID of the user's contact record), and when it was created and edited.
            var users = root.Elements("User").Where(u => u.Element("ID") != null && u.Element("Name") != null)
                .ToDictionary(u => u.Element("ID").Value.Trim().ToLowerInvariant(), u => u.Element("Name").Value);
            foreach (XElement u in root.Elements("User").Where(u => u.Element("ContactID") != null && u.Element("Name") != null))
                users[u.Element("ContactID").Value.Trim().ToLowerInvariant()] = u.Element("Name").Value;
            foreach (Table t in tables.Values)
            {
                if (!Entities.Contains(Source(tables, t)) && !customTables.Contains(Source(tables, t), StringComparer.OrdinalIgnoreCase)) continue;
                foreach (string c in new[] { "RECORD_MANAGER", "RECORD_CREATOR", "LAST_EDITED_BY", "CREATE_DATE", "EDIT_DATE" }) AddColumn(t, c);
                t.ActTypes["CREATE_DATE"] = "DATETIME"; t.ActTypes["EDIT_DATE"] = "DATETIME";
                foreach (var r in t.Rows)
                {
                    r["RECORD_MANAGER"] = UserName(users, r, "RECORDMANAGERID", "MANAGERID", "MANAGEUSERID");
                    r["RECORD_CREATOR"] = UserName(users, r, "CREATORID", "CREATEDBYID", "CREATEUSERID");
                    r["LAST_EDITED_BY"] = UserName(users, r, "EDITORID");
                    string v;
                    if (r.TryGetValue("CREATED", out v) || r.TryGetValue("CREATEDATE", out v)) r["CREATE_DATE"] = v;
                    if (r.TryGetValue("EDITED", out v) || r.TryGetValue("EDITDATE", out v)) r["EDIT_DATE"] = v;
                }
            }
            // The reporting views' columns: fields under ACT!'s names, a history's type by name and length in minutes, an
            // opportunity's weighted total, an activity's organizer by user name.
            var historyTypes = root.Elements("HistoryType").Where(h => h.Element("ID") != null && h.Element("Name") != null)
                .ToDictionary(h => h.Element("ID").Value.Trim(), h => h.Element("Name").Value);
            foreach (var view in Reporting)
            {
                Table t;
                if (!tables.TryGetValue(view.Key, out t)) continue;
                foreach (string[] p in view.Value.Select(c => c.Split('=')))
                {
                    AddColumn(t, p[0]);
                    string type;
                    if (t.ActTypes.TryGetValue(p[1], out type)) t.ActTypes[p[0]] = type;
                    foreach (var r in t.Rows) { string v; r.TryGetValue(p[1], out v); r[p[0]] = v; }
                }
                if (view.Key == "History") { AddColumn(t, "HISTORY_TYPE"); AddColumn(t, "DURATION"); t.ActTypes["DURATION"] = "NUMBER"; }
                if (view.Key == "History" || view.Key == "Note") AddColumn(t, "PRIVATE");
                if (view.Key == "Opportunity") { AddColumn(t, "WEIGHTED_TOTAL"); t.ActTypes["WEIGHTED_TOTAL"] = "CURRENCY"; }
                if (view.Key == "Activity") { AddColumn(t, "CLEARED"); AddColumn(t, "CLEARED_DATES"); t.ActTypes["CLEARED_DATES"] = "CHARACTER"; AddColumn(t, "ORGANIZER"); }
                foreach (var r in t.Rows)
                {
                    string a, b, name;
                    DateTime start, end;
                    decimal total, probability;
                    if (view.Key == "Opportunity" && r.TryGetValue("AMOUNT", out a) && r.TryGetValue("PROBABILITY", out b)
                        && decimal.TryParse(a, NumberStyles.Number, CultureInfo.InvariantCulture, out total) && decimal.TryParse(b, NumberStyles.Number, CultureInfo.InvariantCulture, out probability))
                        r["WEIGHTED_TOTAL"] = Math.Round(total * probability / 100m, 2).ToString(CultureInfo.InvariantCulture);
                    // an activity's cleared flag as ACT!'s Yes/No and, once cleared, its day as the one cleared (the stand-in keeps no clearing dates)
                    if (view.Key == "Activity")
                    {
                        r.TryGetValue("ISCLEARED", out a); r.TryGetValue("STARTTIME", out b);
                        r["CLEARED"] = a == "true" ? "Yes" : "No";
                        r["CLEARED_DATES"] = a == "true" && b != null && b.Length >= 10 ? b.Substring(0, 10) : null;
                        r["ORGANIZER"] = UserName(users, r, "ORGANIZERID");
                    }
                    // a history's or note's private flag as ACT!'s Yes/No, which every record has (one the file marks not is
                    // not private); ActSessionViews answers No for the logged-on user's own
                    if (view.Key == "History" || view.Key == "Note") { r.TryGetValue("ISPRIVATE", out a); r["PRIVATE"] = a == "true" ? "Yes" : "No"; }
                    if (view.Key != "History") continue;
                    if (r.TryGetValue("HISTORYTYPEID", out a) && a != null && historyTypes.TryGetValue(a.Trim(), out name)) r["HISTORY_TYPE"] = name;
                    if (r.TryGetValue("STARTTIME", out a) && r.TryGetValue("ENDTIME", out b) && DateTime.TryParse(a, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind, out start)
                        && DateTime.TryParse(b, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind, out end))
                        r["DURATION"] = ((int)(end - start).TotalMinutes).ToString(CultureInfo.InvariantCulture);
                }
            }
            foreach (Table t in tables.Values)
            {
                // The names ACT!'s views give a record's name and dates.
                string entity = t.Name;
                if (t.Columns.Contains("NAME")) { t.Aliases[entity + "_NAME"] = "NAME"; t.Aliases[entity + " NAME"] = "NAME"; }
                foreach (string a in t.Aliases.Keys.ToList())
                    if (t.Columns.Contains(a, StringComparer.OrdinalIgnoreCase) || string.Equals(a, t.Key, StringComparison.OrdinalIgnoreCase)) t.Aliases.Remove(a);
                foreach (string c in t.Columns) t.Types[c] = SqlType(t, c);
                Create(db, t);
            }
            foreach (var link in links) CreateLink(db, link.Key, link.Value);
            CreateColumns(db, tables.Values);
            // the products also as ACT!'s PRODUCT view, keyed PRODUCTID
            if (tables.ContainsKey("Product")) Run(db, "CREATE VIEW PRODUCT AS SELECT PRODUCT_SERVICE.*, PRODUCTSERVICEID AS PRODUCTID FROM PRODUCT_SERVICE");
        }

        private static string Source(Dictionary<string, Table> tables, Table t) { return tables.First(p => p.Value == t).Key; }

        /// <summary>The name of the user a record's first ID field of those given names (null for none).</summary>
        private static string UserName(Dictionary<string, string> users, Dictionary<string, string> row, params string[] fields)
        {
            foreach (string f in fields)
            {
                string id, name;
                if (row.TryGetValue(f, out id) && id != null && users.TryGetValue(id.Trim().ToLowerInvariant(), out name)) return name;
            }
            return null;
        }

        private static string ReportingName(string source, bool custom)
        {
            switch (source)
            {
                case "Product": return "PRODUCT_SERVICE";
                case "OpportunityProduct": return "OPPORTUNITY_PRODUCTSERVICE";
                default: return custom ? source.Replace(" ", "_") : source.ToUpperInvariant();
            }
        }

        private static void AddColumn(Table t, string column)
        {
            if (!t.Columns.Contains(column, StringComparer.OrdinalIgnoreCase) && !string.Equals(column, t.Key, StringComparison.OrdinalIgnoreCase)) t.Columns.Add(column);
        }

        /// <summary>A link between two records, in the link table named after both types in ACT!'s order (a custom
        /// table's after its parent's: CONTACT_PROJECTS).</summary>
        private static void AddLink(Dictionary<string, List<string[]>> links, string type, string id, string otherType, string otherId, bool custom = false)
        {
            string a = type, b = otherType, ida = id, idb = otherId;
            int ra = custom ? Entities.Length : Array.IndexOf(Entities, a), rb = Array.IndexOf(Entities, b);
            if (ra < 0 || rb < 0) return;
            if (ra > rb) { a = otherType; b = type; ida = otherId; idb = id; }
            string name = a.ToUpperInvariant() + "_" + b.ToUpperInvariant();
            List<string[]> rows;
            if (!links.TryGetValue(name, out rows)) links[name] = rows = new List<string[]>();
            if (!rows.Any(r => string.Equals(r[0], ida, StringComparison.OrdinalIgnoreCase) && string.Equals(r[1], idb, StringComparison.OrdinalIgnoreCase)))
                rows.Add(new[] { ida, idb });
        }

        /// <summary>The SQLite type of a column: its field's ACT! type, else the one all its values fit.</summary>
        private static string SqlType(Table t, string column)
        {
            string act;
            if (t.ActTypes.TryGetValue(column, out act))
                switch (act)
                {
                    case "DATE": case "DATETIME": case "TIME": case "ANNUALEVENT": return "DATETIME";
                    case "CURRENCY": case "DECIMAL": case "NUMBER": case "NUMERIC": case "INTEGER": case "MONEY": return "NUMERIC";
                    case "YESNO": case "BOOLEAN": case "BIT": return "BIT";
                    case "KEYID": return "GUID";
                    default: return "TEXT";
                }
            var values = t.Rows.Select(r => { string v; r.TryGetValue(column, out v); return v; }).Where(v => v != null).ToList();
            if (values.Count == 0) return column.EndsWith("DATE", StringComparison.Ordinal) ? "DATETIME" : "TEXT";
            Guid g; DateTime d; decimal n;
            if (values.All(v => Guid.TryParse(v, out g))) return "GUID";
            if (values.All(v => v.Length >= 10 && v[4] == '-' && DateTime.TryParse(v, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind, out d))) return "DATETIME";
            if (values.All(v => v == "true" || v == "false")) return "BIT";
            if (values.All(v => decimal.TryParse(v, NumberStyles.Number, CultureInfo.InvariantCulture, out n))) return "NUMERIC";
            return "TEXT";
        }

        private static object Value(string type, string v)
        {
            if (v == null) return DBNull.Value;
            switch (type)
            {
                case "DATETIME":
                    DateTime d;
                    return DateTime.TryParse(v, CultureInfo.InvariantCulture, DateTimeStyles.RoundtripKind, out d) ? (object)d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) : DBNull.Value;
                case "BIT": return v == "true" || v == "1" ? 1 : 0;
                case "NUMERIC":
                    decimal n;
                    return decimal.TryParse(v, NumberStyles.Number, CultureInfo.InvariantCulture, out n) ? (object)(double)n : DBNull.Value;
                case "GUID":
                    Guid g;
                    return Guid.TryParse(v, out g) ? (object)g.ToString() : DBNull.Value;
                default: return v;
            }
        }

        private static string Quote(string name) { return "\"" + name.Replace("\"", "\"\"") + "\""; }

        private static string Declare(string type) { return type + (type == "TEXT" || type == "GUID" ? " COLLATE NOCASE" : ""); }

        /// <summary>A command of the database with its text and its positional ('?') parameters' values.</summary>
        internal static DbCommand Command(DbConnection db, string sql, params object[] values)
        {
            DbCommand c = db.CreateCommand();
            c.CommandText = sql;
            foreach (object v in values)
            {
                DbParameter p = c.CreateParameter();
                p.Value = v;
                c.Parameters.Add(p);
            }
            return c;
        }

        internal static void Run(DbConnection db, string sql, params object[] values)
        {
            using (DbCommand c = Command(db, sql, values)) c.ExecuteNonQuery();
        }

        private static void Create(SqliteConnection db, Table t)
        {
            var columns = new List<string> { t.Key };
            columns.AddRange(t.Columns);
            var aliases = t.Aliases.Keys.ToList();
            string sql = "CREATE TABLE " + Quote(t.Name) + " (" + Quote(t.Key) + " GUID COLLATE NOCASE"
                + string.Concat(t.Columns.Select(c => ", " + Quote(c) + " " + Declare(t.Types[c])))
                + string.Concat(aliases.Select(a => ", " + Quote(a) + " " + Declare(t.Types[t.Aliases[a]]))) + ")";
            Run(db, sql);
            string insert = "INSERT INTO " + Quote(t.Name) + " VALUES (" + string.Join(", ", Enumerable.Repeat("?", columns.Count + aliases.Count)) + ")";
            using (SqliteTransaction tx = db.BeginTransaction())
            {
                foreach (var r in t.Rows)
                {
                    var values = new List<object>();
                    foreach (string c in columns) { string v; r.TryGetValue(c, out v); values.Add(Value(c == t.Key ? "GUID" : t.Types[c], v)); }
                    foreach (string a in aliases) { string v; r.TryGetValue(t.Aliases[a], out v); values.Add(Value(t.Types[t.Aliases[a]], v)); }
                    Run(db, insert, values.ToArray());
                }
                tx.Commit();
            }
        }

        /// <summary>A link table (A_B: AID, BID) and the same rows under the other order of the names (a view).</summary>
        private static void CreateLink(SqliteConnection db, string name, List<string[]> rows)
        {
            string[] parts = name.Split('_');
            string a = parts[0] + "ID", b = parts[1] + "ID";
            Run(db, "CREATE TABLE " + Quote(name) + " (" + Quote(a) + " GUID COLLATE NOCASE, " + Quote(b) + " GUID COLLATE NOCASE)");
            foreach (string[] r in rows) Run(db, "INSERT INTO " + Quote(name) + " VALUES (?, ?)", Value("GUID", r[0]), Value("GUID", r[1]));
            Run(db, "CREATE VIEW " + Quote(parts[1] + "_" + parts[0]) + " AS SELECT " + Quote(b) + ", " + Quote(a) + " FROM " + Quote(name));
        }

        /// <summary>ACT_COLUMNS: a row for each column of each table (its view, column, display name and types).</summary>
        private static void CreateColumns(SqliteConnection db, IEnumerable<Table> tables)
        {
            Run(db, "CREATE TABLE ACT_COLUMNS (PROVIDER_VIEWNAME TEXT COLLATE NOCASE, VIEWNAME TEXT COLLATE NOCASE, FUNCTIONCOLUMN TEXT COLLATE NOCASE, " +
                    "COLUMNNAME TEXT COLLATE NOCASE, DISPLAYNAME TEXT COLLATE NOCASE, ACTDATATYPE TEXT COLLATE NOCASE, PHYDATATYPE TEXT COLLATE NOCASE, ISDISPLAYED BIT, " +
                    "LENGTH INTEGER, DECIMALPRECISION INTEGER)");
            using (SqliteTransaction tx = db.BeginTransaction())
            {
                foreach (Table t in tables)
                {
                    Run(db, "INSERT INTO ACT_COLUMNS VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", t.Name, t.Name, t.Key, t.Key, t.Key, "KEYID", "uniqueidentifier", 0, DBNull.Value, DBNull.Value);
                    foreach (string c in t.Columns)
                    {
                        string display, act;
                        if (!t.Display.TryGetValue(c, out display)) display = c;
                        if (!t.ActTypes.TryGetValue(c, out act))
                            act = t.Types[c] == "DATETIME" ? "DATE" : t.Types[c] == "NUMERIC" ? "NUMBER" : t.Types[c] == "BIT" ? "YESNO" : t.Types[c] == "GUID" ? "KEYID" : "CHARACTER";
                        string phy = t.Types[c] == "DATETIME" ? "datetime" : t.Types[c] == "NUMERIC" ? "decimal" : t.Types[c] == "BIT" ? "bit" : t.Types[c] == "GUID" ? "uniqueidentifier" : "nvarchar";
                        // a text field's length: its Field row's, else its longest value's; a number's decimal places: the most any value has
                        var values = t.Rows.Select(r => { string v; r.TryGetValue(c, out v); return v; }).Where(v => v != null).ToList();
                        int length;
                        object size = t.Lengths.TryGetValue(c, out length) ? length : t.Types[c] == "TEXT" ? (object)values.Select(v => v.Length).DefaultIfEmpty(0).Max() : DBNull.Value;
                        object places = t.Types[c] == "NUMERIC" ? (object)values.Select(v => v.Contains('.') ? v.Length - v.IndexOf('.') - 1 : 0).DefaultIfEmpty(0).Max() : DBNull.Value;
                        Run(db, "INSERT INTO ACT_COLUMNS VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", t.Name, t.Name, c, c, display, act, phy, 1, size, places);
                    }
                }
                tx.Commit();
            }
        }
    }
}
