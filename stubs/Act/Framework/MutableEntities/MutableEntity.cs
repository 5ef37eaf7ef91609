// Stand-in for Act.Framework.MutableEntities.MutableEntity: a record (contact, company, group,
// opportunity) whose changed fields are written by Update().
namespace Act.Framework.MutableEntities
{
    public abstract class MutableEntity : Act.Shared.Collections.IData
    {
        internal readonly Record Record;

        internal MutableEntity(Record record)
        {
            Record = record;
            if (record != null) record.Saved += (s, e) => { if (Updated != null) Updated(this, System.EventArgs.Empty); };
        }

        /// <summary>Raised after this record is written (Update).</summary>
        public event UpdatedEventHandler Updated;

        /// <summary>The record's ID (Guid.Empty until it is first written).</summary>
        public System.Guid ID { get { return Record.ID; } }

        /// <summary>Field values by name: Fields(name, isRealName).</summary>
        public EntityFields Fields { get { return new EntityFields(Record); } }

        /// <summary>True until the record is first written.</summary>
        public bool IsNew { get { return Record.Row == null; } }

        /// <summary>The name of the record's table (Contact, Company, Group, Opportunity or the custom table's).</summary>
        public string EntityName { get { return Record.Table; } }

        /// <summary>The name of the user who manages the record (its RecordManagerID, or the first of its
        /// RecordManagerIDs for a custom-table record); empty when none is set.</summary>
        public string RecordManager
        {
            get
            {
                System.Guid id = Record.Get("RecordManagerID", System.Guid.Empty);
                string ids = Record.Get<string>("RecordManagerIDs", "") ?? "";
                if (id == System.Guid.Empty && ids.Length > 0) System.Guid.TryParse(ids.Split(',')[0], out id);
                System.Data.DataRow u = id == System.Guid.Empty ? null : Record.Store.Find("User", id);
                return u == null ? "" : u["Name"] as string ?? "";
            }
        }

        /// <summary>When the record was created (its Created field; DateTime.MinValue when the record has none).</summary>
        public System.DateTime Created { get { return Record.Get("Created", System.DateTime.MinValue); } }

        /// <summary>Writes the changed fields to the database (the data file).</summary>
        public void Update()
        {
            // The record keeps who created it and who changed it last, and when.
            if (Record.Row == null)
            {
                if (!Record.Pending.ContainsKey("Created")) Record.Set("Created", System.DateTime.Now);
                if (Record.Store.CurrentUserID != System.Guid.Empty) Record.Set("CreatorID", Record.Store.CurrentUserID);
            }
            Record.Set("Edited", System.DateTime.Now);
            if (Record.Store.CurrentUserID != System.Guid.Empty) Record.Set("EditorID", Record.Store.CurrentUserID);
            Record.Update();
        }

        /// <summary>When the record was last written (its Created time where it never was).</summary>
        public System.DateTime LastModified { get { return Record.Get("Edited", Created); } }

        /// <summary>The name of the user who last wrote the record; empty when unknown.</summary>
        public string LastEditor { get { return UserName("EditorID"); } }

        /// <summary>The name of the user who created the record; empty when unknown.</summary>
        public string RecordCreator { get { return UserName("CreatorID"); } }

        private string UserName(string idField)
        {
            System.Guid id = Record.Get(idField, System.Guid.Empty);
            System.Data.DataRow u = id == System.Guid.Empty ? null : Record.Store.Find("User", id);
            if (u == null) return "";
            string display = u.Table.Columns.Contains("DisplayName") ? u["DisplayName"] as string : null;
            return string.IsNullOrEmpty(display) ? u["Name"] as string ?? "" : display;
        }

        /// <summary>A new record of the same table holding this one's field values (not its ID or dates), written.</summary>
        internal Record CopyRecord()
        {
            Record copy = new Record(Record.Store, Record.Table, null);
            if (Record.Row != null)
                foreach (System.Data.DataColumn c in Record.Row.Table.Columns)
                    if (c.ColumnName != "ID" && c.ColumnName != "Created" && c.ColumnName != "Edited" && Record.Row[c] != System.DBNull.Value)
                        copy.Set(c.ColumnName, Record.Row[c]);
            foreach (System.Collections.Generic.KeyValuePair<string, object> p in Record.Pending) copy.Set(p.Key, p.Value);
            copy.Update();
            return copy;
        }

        /// <summary>Whether the record is new (never written), deleted, changed but not written, or as written.</summary>
        public EntityState State
        {
            get
            {
                if (Record.Row == null) return EntityState.New;
                if (Record.Row.RowState == System.Data.DataRowState.Deleted || Record.Row.RowState == System.Data.DataRowState.Detached) return EntityState.Deleted;
                return Record.Pending.Count > 0 ? EntityState.Modified : EntityState.Unchanged;
            }
        }

        /// <summary>Whether the record has changes not written yet (a new record counts as changed once a field is set).</summary>
        public bool HasChanges { get { return Record.Pending.Count > 0; } }

        /// <summary>Holds the error a field raises (the stand-in's fields are EntityFields).</summary>
        public class FieldCollection
        {
            /// <summary>A value longer than its field holds.</summary>
            public class FieldSizeException : System.Exception
            {
                public FieldSizeException(string message) : base(message) { }
            }

            /// <summary>A field that must hold a value was left empty.</summary>
            public class EmptyValueFieldException : System.Exception
            {
                public EmptyValueFieldException(string message) : base(message) { }
            }
        }

        /// <summary>The handler of a record's Updated notice.</summary>
        public delegate void UpdatedEventHandler(object sender, System.EventArgs e);
    }
}
