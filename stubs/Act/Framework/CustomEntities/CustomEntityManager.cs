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

        /// <summary>A new record of the table; Update() writes it.</summary>
        public T CreateEntity() { return Make(new Record(Framework.Store, ManagedEntity.Name, null)); }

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
