// Stand-in for Act.Framework.Activities.ActivityRecurDay: the day a recurring activity falls on.
namespace Act.Framework.Activities
{
    public class ActivityRecurDay
    {
        public ActivityRecurTypedDay TypedDay { get; private set; }

        public ActivityRecurDay(ActivityRecurTypedDay typedDay) { TypedDay = typedDay; }
    }
}
