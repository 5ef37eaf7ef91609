// Stands in for Act.Framework.ActivityResources.ActivityResourceList (outside code that can't be had): the resources
// of an activity as a list to walk (ActivityResourceCollection is one).
using System.Collections.Generic;

namespace Act.Framework.ActivityResources
{
    public abstract class ActivityResourceList : IEnumerable<ActivityResource>
    {
        public abstract IEnumerator<ActivityResource> GetEnumerator();

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() { return GetEnumerator(); }
    }
}
