// Stand-in for Act.Framework.Groups.GroupManager: the groups of the database.
using System.Collections.Generic;
using System.Data;

namespace Act.Framework.Groups
{
    public class GroupManager
    {
        private readonly ActFramework framework;

        internal GroupManager(ActFramework framework) { this.framework = framework; }

        internal List<Group> GetAll()
        {
            List<Group> all = new List<Group>();
            foreach (DataRow r in framework.Store.Table("Group").Rows)
                all.Add(new Group(new Record(framework.Store, "Group", r)));
            return all;
        }
    }
}
