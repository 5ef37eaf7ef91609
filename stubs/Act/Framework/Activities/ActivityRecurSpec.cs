// Stand-in for Act.Framework.Activities.ActivityRecurSpec: how an activity recurs.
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
    }
}
