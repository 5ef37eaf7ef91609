// Stands in for Act.Framework.CustomEntities.CustomEntityFieldDescriptor: a field of a custom table (a column of its
// records' table), read and written on its records like the fields of the other tables.
namespace Act.Framework.CustomEntities
{
    public class CustomEntityFieldDescriptor : Act.Framework.MutableEntities.MutableEntityFieldDescriptor
    {
        public CustomEntityFieldDescriptor() { }
        internal CustomEntityFieldDescriptor(DataStore store, string table, string column) : base(store, table, column) { }
    }
}
