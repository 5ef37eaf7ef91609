// Stand-in for the calendar access level of an activity (Activity.CalendarAccessLevel): what the logged-on
// user may do with it.
namespace Act.Framework.Activities
{
    public enum CalendarAccessLevel { None, Read, Full }
}
