// Stand-in for Act.Framework.Activities.ActivityRecurDayType: how the day of a recurring activity is given
// (a weekday name, a day of the month, a typed day such as "weekday").
namespace Act.Framework.Activities
{
    public enum ActivityRecurDayType { NthDay, None, Named, Calendar, Typed }
}
