// Stand-in for Act.Framework.Groups.GroupManager: the groups of the database.
using System.Collections.Generic;

namespace Act.Framework.Groups
{
    public class GroupManager : Act.Framework.MutableEntities.MutableEntityManager
    {
        private readonly ActFramework framework;

        internal GroupManager(ActFramework framework) { this.framework = framework; }

        internal List<Group> GetAll()
        {
            List<Group> all = new List<Group>();
            foreach (Record r in framework.Store.Records("Group"))
                all.Add(new Group(r));
            return all;
        }

        /// <summary>The fields of the Group table.</summary>
        public GroupFieldDescriptor[] GetFieldDescriptors() { return GetGroupFieldDescriptors(); }
        protected override Act.Framework.ComponentModel.DBFieldDescriptor[] FieldDescriptors() { return GetFieldDescriptors(); }

        /// <summary>The fields of the Group table.</summary>
        public GroupFieldDescriptor[] GetGroupFieldDescriptors()
        {
            List<GroupFieldDescriptor> all = new List<GroupFieldDescriptor>();
            foreach (string c in FieldSchema.Columns(framework.Store, "Group"))
                all.Add(new GroupFieldDescriptor(framework.Store, c));
            return all.ToArray();
        }

        /// <summary>The groups of the given IDs that exist, in the order of the IDs.</summary>
        public GroupList GetGroupsByID(Act.Shared.Collections.SortCriteria[] sortCriteria, System.Guid[] ids)
        {
            List<Group> found = new List<Group>();
            if (ids != null)
                foreach (System.Guid id in ids)
                {
                    System.Data.DataRow r = framework.Store.Find("Group", id);
                    if (r != null) found.Add(new Group(new Record(framework.Store, "Group", r)));
                }
            return new GroupList(found);
        }

        /// <summary>A new group; Update() writes it to the database.</summary>
        public Group CreateGroup() { return new Group(new Record(framework.Store, "Group", null)); }
        public GroupList GetGroupAsGroupList(Group group) { return new GroupList(new[] { group }); }
    }
}
