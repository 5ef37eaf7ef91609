// Stand-in for Act.Framework.Activities.RepeatType: how an activity repeats, as its recurrence period
// (compared with ActivityRecurSpec.Period: None, an activity that does not repeat).
namespace Act.Framework.Activities
{
    public enum RepeatType { None = ActivityRecurPeriod.None }
}
