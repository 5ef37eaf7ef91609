// Part of the ACT! stand-in (no ACT! type of this name): what a record's Fields property returns, so
// that the project's code can read and set a field by name, entity.Fields(name, isRealName).
namespace Act.Framework.MutableEntities
{
    public class EntityFields : System.Collections.IEnumerable
    {
        private readonly Record record;

        internal EntityFields(Record record) { this.record = record; }

        /// <summary>The fields of the record's table (custom-table fields for a record of a custom table).</summary>
        public System.Collections.IEnumerator GetEnumerator()
        {
            System.Data.DataTable defs = record.Store.Table(Act.Framework.CustomEntities.CustomEntityDescriptorManager.DefinitionTable);
            bool custom = defs != null && System.Array.Exists(defs.Select(), r => r.RowState != System.Data.DataRowState.Deleted && string.Equals(r["Name"] as string, record.Table, System.StringComparison.OrdinalIgnoreCase));
            var fields = new System.Collections.Generic.List<MutableEntityFieldDescriptor>();
            foreach (string c in FieldSchema.Columns(record.Store, record.Table))
                fields.Add(custom ? new Act.Framework.CustomEntities.CustomEntityFieldDescriptor(record.Store, record.Table, c) : new MutableEntityFieldDescriptor(record.Store, record.Table, c));
            return fields.GetEnumerator();
        }

        /// <summary>A field's value by name (as Fields(name, False)).</summary>
        public object this[string name]
        {
            get { return this[name, false]; }
            set { this[name, false] = value; }
        }

        /// <summary>A field's value by name. A real name is the field's column or, as ACT! names it, TBL_TABLE.COLUMN
        /// (TBL_CONTACT.BUSINESS_EMAIL): both give the same field. As ACT!, a real name that is no field of the record
        /// (a display name, say, or a field of another table) is refused.</summary>
        public object this[string name, bool isRealName]
        {
            get
            {
                string column = isRealName ? Column(name) : name;
                object v = record.Get(column);
                if (v == null && isRealName && record.Row != null && !record.Row.Table.Columns.Contains(column))
                    throw new System.ArgumentException("No field " + name + " in " + record.Table + ".", "name");
                return v;
            }
            set
            {
                string column = isRealName ? Column(name) : name;
                bool changed = !object.Equals(record.Get(column), value);
                record.Set(column, value);
                Handlers h;
                if (changed && handlers.TryGetValue(Key, out h) && h.Value != null) h.Value(name);
            }
        }

        /// <summary>The column a real name gives: TBL_TABLE.COLUMN of the record's table is its COLUMN; other names as given.</summary>
        private string Column(string realName)
        {
            string prefix = FieldSchema.TableName(record.Table) + ".";
            return realName != null && realName.StartsWith(prefix, System.StringComparison.OrdinalIgnoreCase) ? realName.Substring(prefix.Length) : realName;
        }

        /// <summary>What FieldChanged runs: the name of the field that changed.</summary>
        public delegate void FieldChangedHandler(string fieldName);

        // Fields is a new object at every call, so handlers are kept with the record's row (or the record
        // while it has none): a handler added through one Fields object hears a change made through another.
        private sealed class Handlers { public FieldChangedHandler Value; }
        private static readonly System.Runtime.CompilerServices.ConditionalWeakTable<object, Handlers> handlers =
            new System.Runtime.CompilerServices.ConditionalWeakTable<object, Handlers>();
        private object Key { get { return (object)record.Row ?? record; } }

        /// <summary>Raised after a field of this record is set to a different value.</summary>
        public event FieldChangedHandler FieldChanged
        {
            add { Handlers h = handlers.GetOrCreateValue(Key); h.Value += value; }
            remove { Handlers h; if (handlers.TryGetValue(Key, out h)) h.Value -= value; }
        }
    }
}
