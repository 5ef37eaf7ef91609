// Stand-in for Act.Framework.ActivityAccessors.ActivityAccessor: the user whose calendar an activity is
// changed or deleted on.
using System;

namespace Act.Framework.ActivityAccessors
{
    public class ActivityAccessor
    {
        public Guid AccessorId { get; private set; }
        public string AccessorName { get; private set; }

        public ActivityAccessor(Guid accessorId, string accessorName, object accessorTag) { AccessorId = accessorId; AccessorName = accessorName; }
    }
}
