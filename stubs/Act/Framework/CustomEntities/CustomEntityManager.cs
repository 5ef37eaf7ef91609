// Stands in for Act.Framework.CustomEntities.CustomEntityManager: the records of one custom table (made as T), its
// fields, queries with filters, and new records.
using System.Collections.Generic;

namespace Act.Framework.CustomEntities
{
    public class CustomEntityManager<T> : Act.Framework.MutableEntities.MutableEntityManager
    {
        /// <summary>The parents a custom table's records can attach to (flags, as the descriptor's ParentEntity).</summary>
        public enum CustomEntityParentAttachment { None = 0, Contact = 1, Group = 2, Company = 4, Opportunity = 8 }

        internal readonly ActFramework Framework;
        public CustomEntityManager() { }
        internal CustomEntityManager(ActFramework framework, CustomEntityDescriptor descriptor) { Framework = framework; ManagedEntity = descriptor; }

        /// <summary>The custom table the manager is for.</summary>
        public CustomEntityDescriptor ManagedEntity { get; private set; }

        /// <summary>The table's fields (less the record ID and the parent links).</summary>
        public CustomEntityFieldDescriptor[] GetCustomEntityFieldDescriptors()
        {
            List<CustomEntityFieldDescriptor> all = new List<CustomEntityFieldDescriptor>();
            foreach (string c in FieldSchema.Columns(Framework.Store, ManagedEntity.Name))
                all.Add(new CustomEntityFieldDescriptor(Framework.Store, ManagedEntity.Name, c));
            return all.ToArray();
        }

        /// <summary>The table's fields, as GetCustomEntityFieldDescriptors.</summary>
        public CustomEntityFieldDescriptor[] GetFieldDescriptors() { return GetCustomEntityFieldDescriptors(); }

        /// <summary>The table's fields, as GetCustomEntityFieldDescriptors.</summary>
        public Act.Framework.MutableEntities.MutableEntityFieldDescriptor[] GetMutableEntityFieldDescriptors() { return GetCustomEntityFieldDescriptors(); }
        protected override Act.Framework.ComponentModel.DBFieldDescriptor[] FieldDescriptors() { return GetFieldDescriptors(); }

        internal T Make(Record r)
        {
            return (T)System.Activator.CreateInstance(typeof(T), System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic,
                null, new object[] { new CustomSubEntityInitializationState(r) }, null);
        }

        /// <summary>The field of that name (column, TABLE.COLUMN or display name, any case); else null, or an error when throwIfNotFound.</summary>
        public CustomEntityFieldDescriptor GetCustomEntityFieldDescriptor(string name, bool throwIfNotFound)
        {
            string column = name == null ? "" : name.Substring(name.LastIndexOf('.') + 1);
            foreach (CustomEntityFieldDescriptor d in GetCustomEntityFieldDescriptors())
                if (string.Equals(d.ColumnName, column, System.StringComparison.OrdinalIgnoreCase) || string.Equals(d.DisplayName, name, System.StringComparison.OrdinalIgnoreCase)) return d;
            if (throwIfNotFound) throw new System.ArgumentException("No field " + name + " in " + ManagedEntity.Name, "name");
            return null;
        }

        /// <summary>The records of the given IDs that exist, in the order of the IDs.</summary>
        public CustomEntityList<T> GetCustomEntitiesByID(Act.Shared.Collections.SortCriteria[] sortCriteria, System.Guid[] ids)
        {
            List<T> found = new List<T>();
            if (ids != null)
                foreach (System.Guid id in ids)
                {
                    System.Data.DataRow row = Framework.Store.Find(ManagedEntity.Name, id);
                    if (row != null) found.Add(Make(new Record(Framework.Store, ManagedEntity.Name, row)));
                }
            return new CustomEntityList<T>(found) { NewEntity = CreateEntity };
        }

        /// <summary>Deletes a record of the table.</summary>
        public void DeleteCustomEntity(T entity)
        {
            Act.Framework.MutableEntities.MutableEntity e = entity as Act.Framework.MutableEntities.MutableEntity;
            if (e == null) throw new System.ArgumentNullException("entity");
            e.Record.Delete();
        }

        /// <summary>A new record of the table; Update() writes it.</summary>
        public T CreateEntity() { return Make(new Record(Framework.Store, ManagedEntity.Name, null)); }

        /// <summary>A new record of the table, as CreateEntity.</summary>
        public T CreateCustomEntity() { return CreateEntity(); }

        /// <summary>The records that pass every filter (filter clauses and field comparisons).</summary>
        public CustomEntityList<T> GetCustomEntities(Act.Shared.Collections.SortCriteria[] sortCriteria, IFilterCriteria[] filterCriteria)
        {
            return Select(r => true, filterCriteria);
        }

        internal CustomEntityList<T> Select(System.Func<Record, bool> where, IFilterCriteria[] filterCriteria)
        {
            List<T> found = new List<T>();
            foreach (Record r in Framework.Store.Records(ManagedEntity.Name))
                if (where(r) && FilterClause.PassesAll(filterCriteria, r)) found.Add(Make(r));
            return new CustomEntityList<T>(found) { NewEntity = CreateEntity };
        }
    }
}
