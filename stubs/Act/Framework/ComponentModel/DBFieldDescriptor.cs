// Stands in for Act.Framework.ComponentModel.DBFieldDescriptor: a field of a table of the database
// (one column of the stand-in's data file), read and written on a record through GetValue/SetValue.
// Its display name, alias and ACT! data type come from the Field table (see FieldSchema).
using System;
using System.Data;

namespace Act.Framework.ComponentModel
{
    public class DBFieldDescriptor : Act.Framework.Database.DescriptorBase
    {
        internal DataStore Store;
        internal string StoreTable;
        internal string StoreColumn;

        public DBFieldDescriptor() : base("DBField", new Attribute[0]) { }

        internal DBFieldDescriptor(DataStore store, string table, string column) : this()
        {
            Store = store; StoreTable = table; StoreColumn = column;
        }

        private DataRow Definition { get { return Store == null ? null : FieldSchema.Definition(Store, StoreTable, StoreColumn); } }

        /// <summary>The table's name in ACT!'s terms (TBL_CONTACT).</summary>
        public string TableName { get { return StoreTable == null ? null : FieldSchema.TableName(StoreTable); } }

        /// <summary>The column the field is stored in (a column a record got by its real name, TBL_X.COLUMN, without the table).</summary>
        public string ColumnName
        {
            get
            {
                if (StoreColumn == null) return null;
                string prefix = TableName + ".";
                return StoreColumn.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) ? StoreColumn.Substring(prefix.Length) : StoreColumn;
            }
        }

        /// <summary>The field's value on a record, as filters read it: its column's.</summary>
        internal virtual object ValueOf(Record record) { return record.Get(ColumnName); }

        /// <summary>The real name: TABLE.COLUMN.</summary>
        public override string Name { get { return StoreColumn == null ? null : TableName + "." + ColumnName.ToUpperInvariant(); } }

        /// <summary>The name users see: the Field table's display name, else the column.</summary>
        public override string DisplayName
        {
            get
            {
                DataRow d = Definition;
                string name = d == null ? null : d["DisplayName"] as string;
                return string.IsNullOrEmpty(name) ? StoreColumn : name;
            }
        }

        /// <summary>The field's alias, or null when it has none.</summary>
        public virtual string Alias
        {
            get
            {
                DataRow d = Definition;
                string alias = d == null ? null : d["Alias"] as string;
                return string.IsNullOrEmpty(alias) ? null : alias;
            }
        }

        public virtual Act.Framework.Database.FieldDataType ACTFieldType
        {
            get { return Store == null ? Act.Framework.Database.FieldDataType.Character : FieldSchema.DataType(Store, StoreTable, StoreColumn); }
        }

        /// <summary>The .NET type of the field's values.</summary>
        public override Type PropertyType { get { return FieldSchema.ValueType(ACTFieldType); } }

        public override bool IsReadOnly
        {
            get
            {
                DataTable t = Store == null ? null : Store.Table(StoreTable);
                return t == null || !t.Columns.Contains(StoreColumn) || t.Columns[StoreColumn].ReadOnly;
            }
        }

        /// <summary>The field's value on a record (a contact, company, group, opportunity or custom record).</summary>
        public override object GetValue(object entity)
        {
            return RecordOf(entity).Get(StoreColumn);
        }

        /// <summary>Sets the field on a record; the record's Update() writes it.</summary>
        public override void SetValue(object entity, object value)
        {
            if (IsReadOnly) throw new InvalidOperationException("The field " + Name + " is read-only.");
            RecordOf(entity).Set(StoreColumn, value == DBNull.Value ? null : value);
        }

        private Record RecordOf(object entity)
        {
            Act.Framework.MutableEntities.MutableEntity e = entity as Act.Framework.MutableEntities.MutableEntity;
            if (e == null) throw new ArgumentException("Not a record of the database.", "entity");
            if (!string.Equals(e.Record.Table, StoreTable, StringComparison.OrdinalIgnoreCase))
                throw new ArgumentException("The field " + Name + " is not a field of a " + e.Record.Table + " record.", "entity");
            return e.Record;
        }

        /// <summary>The records a field belongs to are the entities of the data file.</summary>
        public override Type ComponentType { get { return typeof(Act.Framework.MutableEntities.MutableEntity); } }
        public override bool CanResetValue(object component) { return false; }
        public override void ResetValue(object component) { }
        public override bool ShouldSerializeValue(object component) { return false; }

        public override string ToString() { return DisplayName; }
    }
}
