// Part of the ACT! stand-in (no ACT! type): the database of the stand-in, typed tables read from and
// written back to an XML data file (sample.xml ships beside Act.dll).
using System;
using System.Collections.Generic;
using System.Data;

namespace Act.Framework
{
    internal class DataStore
    {
        internal readonly DataSet Data = new DataSet("ActDatabase");
        internal readonly string Path;

        /// <summary>The database's name, as a .pad file carries it: the NAME attribute of the data file's root (null for none).</summary>
        private readonly string Name;

        /// <summary>The user logged on to the database (who creates and edits records).</summary>
        internal Guid CurrentUserID;

        internal DataStore(string path)
        {
            Path = path;
            AddTable("User", "Name", "Role", "ContactID:Guid");
            AddTable("Contact", "FullName", "COMPANYNAME", "BUSINESS_PHONE", "BUSINESS_EMAIL", "BUSINESS_CITY");
            AddTable("Company", "Name", "Phone", "City");
            AddTable("Group", "Name", "Description", "ContactIDs");
            AddTable("Opportunity", "Name", "Stage", "Amount:Decimal", "ContactID:Guid", "Status:Int32", "EstimatedCloseDate:DateTime",
                     "ActualCloseDate:DateTime", "RecordManagerID:Guid");
            AddTable("Activity", "TypeName", "Priority", "StartTime:DateTime", "EndTime:DateTime", "Regarding",
                     "Details", "Location", "IsCleared:Boolean", "IsAlarmed:Boolean", "IsTimeless:Boolean",
                     "UseAllDayBanner:Boolean", "OrganizerID:Guid", "ContactIDs", "RecurCount:Int32",
                     // what ActivityTemplate's members keep: links, alarm, invitation, keys, dates, recurrence, attachment
                     "CompanyIDs", "GroupIDs", "OpportunityIDs", "ResourceIDs", "LeadMinutes:Int32", "IsPrivate:Boolean",
                     "IsAlarmCleared:Boolean", "IsInvitationAcknowledged:Boolean", "InvitationStatus", "IsEvent:Boolean",
                     "ExternalId", "SourceId:Int32", "MasterActivityId:Guid", "ActivitySeriesAppliedId:Guid",
                     "RecurSourceActivityId:Guid", "CreateDate:DateTime", "EditDate:DateTime", "CreatorID:Guid",
                     "BannerColor:Int32", "OriginalTime:DateTime", "RecurPeriod", "RecurDayType", "RecurDayKind", "RecurDay:Int32",
                     "RecurFreq:Int32", "RecurMonth:Int32", "RecurModifier", "RecurEndDate:DateTime", "RecurEndless:Boolean",
                     "AttachmentFile", "AttachmentName");
            AddTable("ActivityType", "Name");
            AddTable("Priority", "Name");
            AddTable("Resource", "Name");
            AddTable("Field", "Table", "Column", "DisplayName", "Alias", "DataType", "PickList");
            // The preferences PreferenceSet reads (a row without a user holds everyone's value).
            AddTable("Preference", "Key", "Value", "User");
            AddDefinedColumns(path);
            Data.ReadXml(path, XmlReadMode.IgnoreSchema);
            Data.AcceptChanges();
            using (System.Xml.XmlTextReader file = new System.Xml.XmlTextReader(path)) { file.MoveToContent(); Name = file.GetAttribute("NAME"); }
        }

        private void AddTable(string name, params string[] columns)
        {
            DataTable t = Data.Tables.Add(name);
            t.Columns.Add("ID", typeof(Guid));
            foreach (string c in columns)
            {
                string[] p = c.Split(':');
                t.Columns.Add(p[0], p.Length > 1 ? Type.GetType("System." + p[1]) : typeof(string));
            }
        }

        /// <summary>Adds the columns of the fields defined at run time (rows of the Field table) before the records are read.</summary>
        private void AddDefinedColumns(string path)
        {
            DataSet fields = new DataSet("ActDatabase");
            fields.Tables.Add(Table("Field").Clone());
            fields.ReadXml(path, XmlReadMode.IgnoreSchema);
            foreach (DataRow f in fields.Tables["Field"].Rows)
            {
                DataTable t = Table(f["Table"] as string ?? "");
                string column = f["Column"] as string;
                if (t != null && !string.IsNullOrEmpty(column) && !t.Columns.Contains(column))
                {
                    Database.FieldDataType type;
                    if (!Enum.TryParse(f["DataType"] as string ?? "", true, out type)) type = Database.FieldDataType.Character;
                    t.Columns.Add(column, FieldSchema.ValueType(type));
                }
            }
        }

        internal DataTable Table(string name) { return Data.Tables[name]; }

        /// <summary>The records of a table, in the order of the database, less those deleted since the last save.</summary>
        internal IEnumerable<Record> Records(string table)
        {
            foreach (DataRow r in Table(table).Rows)
                if (r.RowState != DataRowState.Deleted) yield return new Record(this, table, r);
        }

        internal DataRow Find(string table, Guid id)
        {
            foreach (DataRow r in Table(table).Rows)
                if (r.RowState != DataRowState.Deleted && r["ID"] is Guid && (Guid)r["ID"] == id) return r;
            return null;
        }

        /// <summary>Fills tables added after the data file was read (those made on first use) with their rows of the file.</summary>
        internal void ReadRows(params DataTable[] tables)
        {
            if (tables.Length == 0 || !System.IO.File.Exists(Path)) return;
            DataSet file = new DataSet("ActDatabase");
            foreach (DataTable t in tables) file.Tables.Add(t.Clone());
            file.ReadXml(Path, XmlReadMode.IgnoreSchema);
            foreach (DataTable t in tables)
            {
                foreach (DataRow r in file.Tables[t.TableName].Rows) t.ImportRow(r);
                t.AcceptChanges();
            }
        }

        internal void Save()
        {
            Data.AcceptChanges();
            // The file's rows of the tables not made yet (those made on first use, ReadRows) stay in it.
            List<System.Xml.Linq.XElement> unread = new List<System.Xml.Linq.XElement>();
            if (System.IO.File.Exists(Path))
                foreach (System.Xml.Linq.XElement row in System.Xml.Linq.XElement.Load(Path).Elements())
                    if (!Data.Tables.Contains(row.Name.LocalName)) unread.Add(row);
            Data.WriteXml(Path, XmlWriteMode.IgnoreSchema);
            // The database's name goes back on the root, which WriteXml writes without it.
            if (unread.Count == 0 && Name == null) return;
            System.Xml.Linq.XElement file = System.Xml.Linq.XElement.Load(Path);
            file.Add(unread);
            if (Name != null) file.SetAttributeValue("NAME", Name);
            file.Save(Path);
        }
    }
}
