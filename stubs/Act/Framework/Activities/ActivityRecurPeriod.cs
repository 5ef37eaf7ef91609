// Stand-in for Act.Framework.Activities.ActivityRecurPeriod: how often an activity recurs.
namespace Act.Framework.Activities
{
    public enum ActivityRecurPeriod { None, Daily, Weekly, Monthly, Yearly, NoRecurrence = None }
}
