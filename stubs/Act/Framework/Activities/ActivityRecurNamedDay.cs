// Stand-in for Act.Framework.Activities.ActivityRecurNamedDay: the weekdays a recurring activity falls on, as
// flags (a weekly activity may fall on several).
namespace Act.Framework.Activities
{
    [System.Flags]
    public enum ActivityRecurNamedDay { None = 0, Sunday = 1, Monday = 2, Tuesday = 4, Wednesday = 8, Thursday = 16, Friday = 32, Saturday = 64 }
}
