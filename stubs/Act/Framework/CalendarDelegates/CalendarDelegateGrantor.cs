// Stand-in for Act.Framework.CalendarDelegates.CalendarDelegateGrantor: a user whose calendar
// activities can be scheduled for (an activity's organizer).
using System;

namespace Act.Framework.CalendarDelegates
{
    public class CalendarDelegateGrantor
    {
        public Guid AccessorId { get; private set; }
        public string Name { get; private set; }

        /// <summary>The ID of the user's own contact record.</summary>
        public Guid ContactId { get; private set; }

        internal CalendarDelegateGrantor(Guid accessorId, string name) { AccessorId = accessorId; Name = name; }

        internal CalendarDelegateGrantor(Guid accessorId, string name, Guid contactId) : this(accessorId, name) { ContactId = contactId; }
    }
}
