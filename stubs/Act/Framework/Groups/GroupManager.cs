// Stand-in for Act.Framework.Groups.GroupManager: the groups of the database.
using System.Collections.Generic;

namespace Act.Framework.Groups
{
    public class GroupManager : Act.Framework.MutableEntities.MutableEntityManager
    {
        private readonly ActFramework framework;

        internal GroupManager(ActFramework framework) { this.framework = framework; }

        /// <summary>The group field of the real name (TBL_GROUP.COLUMN or the column); an error when there is none and throwIfNotFound.</summary>
        public GroupFieldDescriptor GetGroupFieldDescriptor(string realName, bool throwIfNotFound) { return (GroupFieldDescriptor)GetMutableEntityFieldDescriptor(realName, throwIfNotFound); }

        /// <summary>The group field of the name, read as the name type says.</summary>
        public GroupFieldDescriptor GetGroupFieldDescriptor(string name, Act.Framework.MutableEntities.FieldNameType nameType) { return (GroupFieldDescriptor)GetMutableEntityFieldDescriptor(name, nameType); }

        /// <summary>The groups the contact belongs to through a membership query: the stand-in's groups have only
        /// static members (ContactIDs), so none.</summary>
        public GroupList GetContactDynamicGroupMembership(Act.Framework.Contacts.Contact contact, Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            return new GroupList();
        }

        /// <summary>All groups, in the order of the database.</summary>
        /// <summary>The groups of the list that are tagged in it, in the order of the sort criteria.</summary>
        public GroupList GetTaggedGroups(Act.Shared.Collections.SortCriteria[] sortCriteria, GroupList list)
        {
            if (list == null) throw new System.ArgumentNullException("list");
            return new GroupList(Act.Shared.Collections.TaggedItemCollection.Tagged(list.Items, list.TaggedItems, sortCriteria));
        }

        public GroupList GetGroups(Act.Shared.Collections.SortCriteria[] sortCriteria = null) { return new GroupList(GetAll()); }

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
        /// <summary>The groups the contact is a member of (their ContactIDs hold it).</summary>
        public GroupList GetGroupsByStaticContact(Act.Framework.Contacts.Contact contact) { return GetGroupsByStaticContact(contact, null); }
        public GroupList GetGroupsByStaticContact(Act.Framework.Contacts.Contact contact, Act.Shared.Collections.SortCriteria[] sortCriteria)
        {
            List<Group> found = new List<Group>();
            if (contact != null)
                foreach (Group g in GetAll()) if (g.Record.LinksTo("ContactIDs", contact.ID)) found.Add(g);
            return new GroupList(found);
        }

        /// <summary>Deletes the group's record from the database.</summary>
        public void DeleteGroup(Group group) { DeleteMutableEntity(group); }

        public Group CreateGroup() { return new Group(new Record(framework.Store, "Group", null)); }
        public GroupList GetGroupAsGroupList(Group group) { return new GroupList(new[] { group }); }
    }
}
