// Stand-in for Act.Framework.Activities.ActivityRecurDayType: a setting of how an activity recurs.
namespace Act.Framework.Activities
{
    public enum ActivityRecurDayType { NthDay }
}
