// Stand-in for Act.Framework.Activities.ActivityRecurSpec: how an activity recurs. Two specs are equal when
// every setting is.
using System;

namespace Act.Framework.Activities
{
    public class ActivityRecurSpec
    {
        public ActivityRecurDay Day { get; set; }
        public ActivityRecurDayType DayType { get; set; }
        public DateTime EndDate { get; set; }
        public int Frequency { get; set; }
        public bool IsEndless { get; set; }
        public ActivityRecurModifier Modifier { get; set; }
        public int Month { get; set; }
        public ActivityRecurPeriod Period { get; set; }

        internal ActivityRecurSpec Copy() { return (ActivityRecurSpec)MemberwiseClone(); }

        public override bool Equals(object obj)
        {
            ActivityRecurSpec s = obj as ActivityRecurSpec;
            return s != null && Equals(s.Day, Day) && s.DayType == DayType && s.EndDate == EndDate && s.Frequency == Frequency
                && s.IsEndless == IsEndless && s.Modifier == Modifier && s.Month == Month && s.Period == Period;
        }

        public override int GetHashCode() { return ((int)Period * 31 + Frequency) * 31 + Month; }
    }
}
