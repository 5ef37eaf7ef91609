// Stands in for the manager of ACT!'s custom tables (ActFramework.CustomEntities): the custom sub-tables of the
// database, their descriptors and record managers. In the stand-in a custom table is a row of the CustomTable
// table of the data file (Name, DisplayName, ParentEntity) and its records a table of that name, whose columns are
// its fields (described by rows of the Field table) and the IDs of the contacts, companies, groups and
// opportunities each record is attached to.
using System;
using System.Collections.Generic;
using System.Data;

namespace Act.Framework.CustomEntities
{
    public class CustomEntityDescriptorManager
    {
        internal const string DefinitionTable = "CustomTable";
        internal static readonly string[] LinkColumns = { "ContactIDs", "CompanyIDs", "GroupIDs", "OpportunityIDs", "RecordManagerIDs" };

        private readonly ActFramework framework;

        internal CustomEntityDescriptorManager(ActFramework framework)
        {
            this.framework = framework;
            DataStore store = framework.Store;
            if (store.Table(DefinitionTable) != null) return;
            // The data file is read again for the custom tables: their tables exist only once their definitions are known.
            DataTable defs = store.Data.Tables.Add(DefinitionTable);
            defs.Columns.Add("ID", typeof(Guid));
            defs.Columns.Add("Name");
            defs.Columns.Add("DisplayName");
            defs.Columns.Add("ParentEntity", typeof(int));
            defs.Columns.Add("Description");
            store.ReadRows(defs);
            List<DataTable> records = new List<DataTable>();
            foreach (DataRow d in defs.Rows) { AddRecordTable(d["Name"] as string); records.Add(store.Table((string)d["Name"])); }
            store.ReadRows(records.ToArray());
            store.Data.AcceptChanges();
        }

        private void AddRecordTable(string name)
        {
            DataStore store = framework.Store;
            if (string.IsNullOrEmpty(name) || store.Table(name) != null) return;
            DataTable t = store.Data.Tables.Add(name);
            t.Columns.Add("ID", typeof(Guid));
            foreach (string c in LinkColumns) t.Columns.Add(c);
            foreach (DataRow f in store.Table("Field").Rows)
                if (string.Equals(f["Table"] as string, name, StringComparison.OrdinalIgnoreCase) && f["Column"] is string && !t.Columns.Contains((string)f["Column"]))
                {
                    Act.Framework.Database.FieldDataType type;
                    if (!Enum.TryParse(f["DataType"] as string ?? "", true, out type)) type = Act.Framework.Database.FieldDataType.Character;
                    t.Columns.Add((string)f["Column"], FieldSchema.ValueType(type));
                }
        }

        /// <summary>The custom sub-tables.</summary>
        public CustomEntityDescriptor[] GetCustomSubEntities()
        {
            List<CustomEntityDescriptor> all = new List<CustomEntityDescriptor>();
            foreach (Record r in framework.Store.Records(DefinitionTable)) all.Add(new CustomEntityDescriptor(r));
            return all.ToArray();
        }

        /// <summary>The custom table of that name (any case), or null.</summary>
        public CustomEntityDescriptor GetCustomEntityDescriptor(string name)
        {
            foreach (CustomEntityDescriptor d in GetCustomSubEntities())
                if (string.Equals(d.Name, name, StringComparison.OrdinalIgnoreCase)) return d;
            return null;
        }

        /// <summary>The custom table of that name, as GetCustomEntityDescriptor.</summary>
        public CustomEntityDescriptor GetEntityDescriptor(string name) { return GetCustomEntityDescriptor(name); }

        /// <summary>Defines a custom sub-table attached to the parents given (flags: contact 1, group 2, company 4, opportunity 8).</summary>
        public CustomEntityDescriptor CreateCustomSubEntity(string name, string displayName, object parentEntities, bool defineFields, string description)
        {
            if (GetCustomEntityDescriptor(name) != null) throw new ArgumentException("A custom table " + name + " exists.", "name");
            Record r = new Record(framework.Store, DefinitionTable, null);
            r.Set("Name", name);
            r.Set("DisplayName", string.IsNullOrEmpty(displayName) ? name : displayName);
            r.Set("ParentEntity", Convert.ToInt32(parentEntities));
            r.Set("Description", description);
            AddRecordTable(name);
            r.Update();
            return new CustomEntityDescriptor(r);
        }

        /// <summary>Changes the description of a custom table.</summary>
        public void UpdateCustomEntityDescription(CustomEntityDescriptor descriptor, string description)
        {
            if (descriptor == null) throw new ArgumentNullException("descriptor");
            descriptor.Definition.Set("Description", description);
            descriptor.Definition.Update();
        }

        /// <summary>Changes the display name of a custom table.</summary>
        public void UpdateCustomEntityDisplayName(CustomEntityDescriptor descriptor, string displayName)
        {
            if (descriptor == null) throw new ArgumentNullException("descriptor");
            descriptor.Definition.Set("DisplayName", displayName);
            descriptor.Definition.Update();
        }

        /// <summary>Deletes a custom table: its definition, its fields and its records.</summary>
        public void DeleteCustomEntity(CustomEntityDescriptor descriptor)
        {
            if (descriptor == null) throw new ArgumentNullException("descriptor");
            DataStore store = framework.Store;
            string name = descriptor.Name;
            DataTable fields = store.Table("Field");
            if (fields != null)
                foreach (DataRow f in fields.Select())
                    if (f.RowState != DataRowState.Deleted && string.Equals(f["Table"] as string, name, StringComparison.OrdinalIgnoreCase)) f.Delete();
            DataTable records = store.Table(name);
            if (records != null) store.Data.Tables.Remove(records);
            descriptor.Definition.Delete();
        }

        /// <summary>The manager of a custom sub-table's records, which it makes as instances of T.</summary>
        public CustomSubEntityManager<T> GetSubEntityManager<T>(CustomEntityDescriptor descriptor) where T : CustomSubEntity
        {
            if (descriptor == null) throw new ArgumentNullException("descriptor");
            AddRecordTable(descriptor.Name);
            return new CustomSubEntityManager<T>(framework, descriptor);
        }
    }
}
