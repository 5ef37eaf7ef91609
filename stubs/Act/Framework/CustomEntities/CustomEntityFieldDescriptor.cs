// Stands in for Act.Framework.CustomEntities.CustomEntityFieldDescriptor: a field of a custom table (a column of its
// records' table), read and written on its records like the fields of the other tables.
namespace Act.Framework.CustomEntities
{
    public class CustomEntityFieldDescriptor : Act.Framework.MutableEntities.MutableEntityFieldDescriptor
    {
        public CustomEntityFieldDescriptor() { }
        internal CustomEntityFieldDescriptor(DataStore store, string table, string column) : base(store, table, column) { }

        /// <summary>Where none is stored, a custom table's field has its display name as alias (as
        /// FieldDescriptorManager.GetFields answers).</summary>
        public override string Alias { get { return base.Alias ?? DisplayName; } }
    }
}
