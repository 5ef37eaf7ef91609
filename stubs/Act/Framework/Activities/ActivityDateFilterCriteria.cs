// Stand-in for Act.Framework.Activities.ActivityDateFilterCriteria: activities whose date field lies between two dates.
using System;

namespace Act.Framework.Activities
{
    public class ActivityDateFilterCriteria : DateFilterCriteria, IActivityFilterCriteria
    {
        private readonly ActivityFieldDescriptor field;

        public ActivityDateFilterCriteria(ActivityFieldDescriptor field, DateTime start, DateTime end) : base(field, start, end) { this.field = field; }

        public bool Matches(Activity activity)
        {
            object v = field.GetValue(activity);
            if (!(v is DateTime)) return false;
            DateTime d = (DateTime)v, start = Start, end = End;
            if (UseShortDateTime) { d = d.Date; start = start.Date; end = end.Date; }
            return d >= start && d <= end;
        }
    }
}
