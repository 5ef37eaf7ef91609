// Stand-in for Act.Framework.Activities.ActivityRecurTypedDay: a kind of day a recurring activity falls on.
namespace Act.Framework.Activities
{
    public enum ActivityRecurTypedDay { Default, None, Day, WeekDay, WeekendDay }
}
