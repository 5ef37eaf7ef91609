// Stand-in for Act.Framework.Activities.ActivityField: the fields of an activity.
namespace Act.Framework.Activities
{
    public enum ActivityField { IsCleared }
}
