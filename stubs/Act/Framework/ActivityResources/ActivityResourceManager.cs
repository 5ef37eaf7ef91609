// Stands in for Act.Framework.ActivityResources.ActivityResourceManager (ActFramework.ActivityResources): the resources
// of the database, the rows of the Resource table of the data file (none where the file has no such table).
using System.Collections.Generic;

namespace Act.Framework.ActivityResources
{
    public class ActivityResourceManager
    {
        private readonly ActFramework framework;

        internal ActivityResourceManager(ActFramework framework) { this.framework = framework; }

        public ActivityResource[] GetResources()
        {
            List<ActivityResource> all = new List<ActivityResource>();
            if (framework.Store.Table("Resource") != null)
                foreach (Record r in framework.Store.Records("Resource")) all.Add(new ActivityResource(r));
            return all.ToArray();
        }
    }
}
