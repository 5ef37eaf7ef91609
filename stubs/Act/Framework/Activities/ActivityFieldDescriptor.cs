// Stand-in for Act.Framework.Activities.ActivityFieldDescriptor: reads an activity's field.
namespace Act.Framework.Activities
{
    public class ActivityFieldDescriptor : Act.Framework.ComponentModel.DBFieldDescriptor
    {
        public ActivityField Field { get; private set; }

        public ActivityFieldDescriptor(ActivityField field) { Field = field; StoreTable = "Activity"; StoreColumn = ColumnOf(field); }

        /// <summary>The Activity row's column a field is kept in (several names of ACT! name one column).</summary>
        internal static string ColumnOf(ActivityField field)
        {
            switch (field)
            {
                case ActivityField.DateExecute: case ActivityField.StartDate: case ActivityField.StartAt: case ActivityField.ActivityDate: case ActivityField.StartDateTime: return "StartTime";
                case ActivityField.ActivityId: case ActivityField.Guid: case ActivityField.ID: return "ID";
                case ActivityField.Cleared: case ActivityField.Completed: case ActivityField.IsCleared: return "IsCleared";
                case ActivityField.Private: case ActivityField.IsPrivate: return "IsPrivate";
                case ActivityField.Timeless: case ActivityField.IsTimeless: return "IsTimeless";
                case ActivityField.Category: case ActivityField.Type: case ActivityField.TypeId: case ActivityField.ActivityType: return "TypeName";
                case ActivityField.LabelId: case ActivityField.PriorityId: case ActivityField.Priority: return "Priority";
                case ActivityField.OwnerId: case ActivityField.Owner: case ActivityField.UserId: case ActivityField.OrganizeUserId: return "OrganizerID";
                case ActivityField.ActivitySeriesId: return "ActivitySeriesAppliedId";
                case ActivityField.EndDateTime: return "EndTime";
                case ActivityField.ParentActivityID: return "RecurSourceActivityId";
                default: return field.ToString();
            }
        }

        /// <summary>A column of the Activity table (ActivityManager.GetFieldDescriptors).</summary>
        internal ActivityFieldDescriptor(DataStore store, string column) : base(store, "Activity", column) { }

        /// <summary>The activity's value of the field (Status: 1 cleared, 0 open; IsTaskActivity: false, no activity here
        /// comes from an outside task list; type and priority fields: their numbers).</summary>
        public object GetValue(Activity activity)
        {
            if (StoreColumn == "Status") return activity.IsCleared ? 1 : 0;
            if (StoreColumn == "IsTaskActivity") return false;
            switch (StoreColumn)
            {
                case "ID": return activity.ActivityId;
                // yes/no fields read as the activity's properties (false where the row has no value)
                case "IsCleared": return activity.IsCleared;
                case "IsPrivate": return activity.IsPrivate;
                case "IsTimeless": return activity.IsTimeless;
                case "OrganizerID": return activity.AccessorId;
                // the series an activity belongs to: its source's ID, or its own where it is no later occurrence
                case "RecurSourceActivityId": return activity.RecurSourceActivityId == System.Guid.Empty ? activity.ActivityId : activity.RecurSourceActivityId;
            }
            // types and priorities are filtered by their numbers (ActivityType.ActivityTypeId, ActivityPriority.Id)
            if (Field == ActivityField.Category || Field == ActivityField.Type || Field == ActivityField.TypeId) return activity.TypeId;
            if (Field == ActivityField.LabelId || Field == ActivityField.Priority || Field == ActivityField.PriorityId) return activity.PriorityId;
            return activity.Record.Get(StoreColumn ?? Field.ToString());
        }
    }
}
