// Stand-in for Act.Framework.Activities.ActivityInFilterCriteria: activities whose field holds one of a set of values
// (activity IDs; type, priority or user keys as the activity's field holds them).
using System;

namespace Act.Framework.Activities
{
    public class ActivityInFilterCriteria : IActivityFilterCriteria, IFilterCriteria
    {
        private readonly ActivityFieldDescriptor field;
        private readonly object[] values;

        public ActivityInFilterCriteria(ActivityFieldDescriptor field, Array values)
        {
            this.field = field;
            this.values = new object[values == null ? 0 : values.Length];
            if (values != null) values.CopyTo(this.values, 0);
        }

        public bool Matches(Activity activity)
        {
            object v = field.GetValue(activity);
            string text = v == null ? "" : v.ToString();
            foreach (object want in values)
                if (want != null && string.Equals(want.ToString(), text, StringComparison.OrdinalIgnoreCase)) return true;
            return false;
        }

        public string GetClause()
        {
            System.Collections.Generic.List<string> list = new System.Collections.Generic.List<string>();
            foreach (object o in values) list.Add("'" + o + "'");
            return field.Name + " IN (" + string.Join(",", list.ToArray()) + ")";
        }
    }
}
