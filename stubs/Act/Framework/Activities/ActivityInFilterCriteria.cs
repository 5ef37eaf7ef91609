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
            // The owner of an activity is the user whose calendar it is on (the organizer's accessor ID, a user
            // ID): it is found by that ID as well as by the ID of the user's contact record (a list of users as
            // contacts gives those).
            string userId = "";
            if (field.Field == ActivityField.Owner || field.Field == ActivityField.OwnerId || field.Field == ActivityField.UserId || field.Field == ActivityField.OrganizeUserId)
            {
                Act.Framework.Users.User owner = activity.Framework == null ? null : activity.Framework.Users.GetUser(activity.AccessorId);
                if (owner != null) userId = owner.ContactID.ToString();
            }
            foreach (object want in values)
                if (want != null && (string.Equals(want.ToString(), text, StringComparison.OrdinalIgnoreCase)
                    || (userId.Length > 0 && string.Equals(want.ToString(), userId, StringComparison.OrdinalIgnoreCase)))) return true;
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
