// Stands in for Act.Framework.MutableEntities.MutableEntityFieldDescriptor: a field of a table of
// records that can be changed (contacts, companies, groups, opportunities, custom tables).
namespace Act.Framework.MutableEntities
{
    public class MutableEntityFieldDescriptor : Act.Framework.ComponentModel.DBFieldDescriptor
    {
        public MutableEntityFieldDescriptor() { }

        internal MutableEntityFieldDescriptor(DataStore store, string table, string column) : base(store, table, column) { }
    }
}
