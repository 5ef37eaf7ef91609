// Stand-in for Act.Framework.CalendarDelegates.CalendarDelegateManager: finds the users whose calendars
// can be scheduled for.
using System;

namespace Act.Framework.CalendarDelegates
{
    public class CalendarDelegateManager
    {
        private readonly ActFramework framework;

        internal CalendarDelegateManager(ActFramework framework) { this.framework = framework; }

        public CalendarDelegateGrantor GetCalendarDelegateGrantorByAccessorId(Guid accessorId)
        {
            foreach (Act.Framework.Users.User u in framework.Users.Users)
                if (u.ID == accessorId) return new CalendarDelegateGrantor(u.ID, u.Name, u.ContactID);
            return null;
        }
    }
}
