// Stand-in for Act.Framework.Activities.ActivityRecurModifier: a setting of how an activity recurs.
namespace Act.Framework.Activities
{
    public enum ActivityRecurModifier { None }
}
