// Stand-in for Act.Framework.Activities.ActivityRecurPeriod: a setting of how an activity recurs.
namespace Act.Framework.Activities
{
    public enum ActivityRecurPeriod { None }
}
