// Part of the ACT! stand-in (no ACT! type): one row of the stand-in's database. Field values set on the
// record wait until Update() writes them to the row and saves the data file.
using System;
using System.Collections.Generic;
using System.Data;

namespace Act.Framework
{
    internal class Record
    {
        internal readonly DataStore Store;
        internal readonly string Table;
        internal DataRow Row;
        internal readonly Dictionary<string, object> Pending = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        internal Record(DataStore store, string table, DataRow row)
        {
            Store = store; Table = table; Row = row;
        }

        internal Guid ID { get { return Row == null ? Guid.Empty : (Guid)Row["ID"]; } }

        internal object Get(string field)
        {
            object v;
            if (Pending.TryGetValue(field, out v)) return v;
            if (Row == null || !Row.Table.Columns.Contains(field)) return null;
            v = Row[field];
            return v == DBNull.Value ? null : v;
        }

        internal T Get<T>(string field, T empty)
        {
            object v = Get(field);
            return v == null ? empty : (T)Convert.ChangeType(v, typeof(T));
        }

        internal void Set(string field, object value) { Pending[field] = value; }

        /// <summary>Whether this record's list of IDs (a comma-separated field such as ContactIDs) or ID field holds the id.</summary>
        internal bool LinksTo(string idsField, Guid id)
        {
            object v = Get(idsField);
            if (v is Guid) return (Guid)v == id;
            if (v == null || id == Guid.Empty) return false;
            foreach (string part in v.ToString().Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries))
                if (string.Equals(part.Trim(), id.ToString(), StringComparison.OrdinalIgnoreCase)) return true;
            return false;
        }

        /// <summary>The records of the table whose IDs this record's comma-separated field (such as ContactIDs) lists; IDs of records not found are passed over.</summary>
        internal List<Record> LinkedRecords(string idsField, string table)
        {
            List<Record> list = new List<Record>();
            foreach (string id in Get<string>(idsField, "").Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries))
            {
                DataRow r = Store.Table(table) == null ? null : Store.Find(table, new Guid(id));
                if (r != null) list.Add(new Record(Store, table, r));
            }
            return list;
        }

        /// <summary>Sets the comma-separated field (such as ContactIDs) to the IDs of the entities given.</summary>
        internal void SetLinks(string idsField, System.Collections.IEnumerable entities)
        {
            List<string> ids = new List<string>();
            if (entities != null)
                foreach (Act.Framework.MutableEntities.MutableEntity e in entities)
                    if (e != null && e.ID != Guid.Empty) ids.Add(e.ID.ToString());
            Set(idsField, string.Join(",", ids.ToArray()));
        }

        /// <summary>Raised after the record is written to the data file.</summary>
        internal event EventHandler Saved;

        internal void Update()
        {
            DataTable t = Store.Table(Table);
            if (Row == null)
            {
                Row = t.NewRow();
                Row["ID"] = Guid.NewGuid();
                t.Rows.Add(Row);
            }
            foreach (KeyValuePair<string, object> p in Pending)
            {
                if (!t.Columns.Contains(p.Key)) t.Columns.Add(p.Key, p.Value == null ? typeof(string) : p.Value.GetType());
                Row[p.Key] = p.Value ?? DBNull.Value;
            }
            Pending.Clear();
            Store.Save();
            if (Saved != null) Saved(this, EventArgs.Empty);
        }

        internal void Delete()
        {
            Row.Delete();
            Store.Save();
        }
    }
}
