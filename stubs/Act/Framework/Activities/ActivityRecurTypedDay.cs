// Stand-in for Act.Framework.Activities.ActivityRecurTypedDay: a setting of how an activity recurs.
namespace Act.Framework.Activities
{
    public enum ActivityRecurTypedDay { Default }
}
