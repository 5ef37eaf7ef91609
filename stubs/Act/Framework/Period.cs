// Stand-in for Act.Framework.Period: how often a recurring activity repeats, numbered as ActivityRecurPeriod
// (Nonrecurring is ActivityRecurPeriod.None), which the code compares it with.
namespace Act.Framework
{
    public enum Period
    {
        Nonrecurring = Act.Framework.Activities.ActivityRecurPeriod.None,
        Daily = Act.Framework.Activities.ActivityRecurPeriod.Daily,
        Weekly = Act.Framework.Activities.ActivityRecurPeriod.Weekly,
        Monthly = Act.Framework.Activities.ActivityRecurPeriod.Monthly,
        Yearly = Act.Framework.Activities.ActivityRecurPeriod.Yearly
    }
}
