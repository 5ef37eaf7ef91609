// Stand-in for Act.Framework.CalendarDelegates.CalendarDelegateManager: finds the users whose calendars
// can be scheduled for, by the user's ID or by the ID of the user's contact record (My Record), as callers pass both.
using System;

namespace Act.Framework.CalendarDelegates
{
    public class CalendarDelegateManager
    {
        private readonly ActFramework framework;

        internal CalendarDelegateManager(ActFramework framework) { this.framework = framework; }

        /// <summary>The logged-on user as the one whose calendar is changed.</summary>
        public Act.Framework.ActivityAccessors.ActivityAccessor UserAsDelegationGrantor()
        {
            Act.Framework.Users.User u = framework.CurrentUser;
            return u == null ? null : new Act.Framework.ActivityAccessors.ActivityAccessor(u.ID, u.Name, null);
        }

        public CalendarDelegateGrantor GetCalendarDelegateGrantorByAccessorId(Guid accessorId)
        {
            foreach (Act.Framework.Users.User u in framework.Users.Users)
                if (u.ID == accessorId || u.ContactID == accessorId) return new CalendarDelegateGrantor(u.ID, u.Name, u.ContactID);
            return null;
        }
    }
}
