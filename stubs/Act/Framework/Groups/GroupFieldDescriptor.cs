// Stands in for Act.Framework.Groups.GroupFieldDescriptor: a field of the Group table.
namespace Act.Framework.Groups
{
    public class GroupFieldDescriptor : Act.Framework.MutableEntities.MutableEntityFieldDescriptor
    {
        public GroupFieldDescriptor() { }

        internal GroupFieldDescriptor(DataStore store, string column) : base(store, "Group", column) { }
    }
}
