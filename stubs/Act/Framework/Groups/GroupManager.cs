// Stand-in for Act.Framework.Groups.GroupManager: the groups of the database.
using System.Collections.Generic;

namespace Act.Framework.Groups
{
    public class GroupManager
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
    }
}
