// Stand-in for Act.Framework.Activities.ActivityRecurDay: the day a recurring activity falls on: a typed day
// (any day, a weekday, a weekend day), a day of the month, or named weekdays (ActivityRecurNamedDay flags).
namespace Act.Framework.Activities
{
    public class ActivityRecurDay
    {
        public ActivityRecurTypedDay TypedDay { get; private set; }

        /// <summary>How the day is given.</summary>
        public ActivityRecurDayType DayType { get; private set; }

        /// <summary>The day as a number: the day of the month (Calendar), the weekday flags (Named) or the typed day.</summary>
        public int DayAsInt { get; private set; }

        public ActivityRecurDay(ActivityRecurTypedDay typedDay) { TypedDay = typedDay; DayType = ActivityRecurDayType.Typed; DayAsInt = (int)typedDay; }

        /// <summary>A day of the month (1-31).</summary>
        public ActivityRecurDay(int dayOfMonth) { DayType = ActivityRecurDayType.Calendar; DayAsInt = dayOfMonth; }

        /// <summary>Weekdays (ActivityRecurNamedDay flags); the flag tells nothing more than the value itself.</summary>
        public ActivityRecurDay(int namedDays, bool unused) { DayType = ActivityRecurDayType.Named; DayAsInt = namedDays; }

        internal ActivityRecurDay(ActivityRecurDayType type, int value)
        {
            DayType = type; DayAsInt = value;
            if (type == ActivityRecurDayType.Typed) TypedDay = (ActivityRecurTypedDay)value;
        }

        public override bool Equals(object obj)
        {
            ActivityRecurDay d = obj as ActivityRecurDay;
            return d != null && d.DayType == DayType && d.DayAsInt == DayAsInt;
        }

        public override int GetHashCode() { return ((int)DayType * 397) ^ DayAsInt; }
    }
}
