// Stand-in for Act.Framework.Activities.ActivityRecurModifier: which of the month's days a monthly or yearly
// activity falls on (the first, second, ... last Monday).
namespace Act.Framework.Activities
{
    public enum ActivityRecurModifier { None, first, second, third, fourth, last }
}
